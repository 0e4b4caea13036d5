' Stand-in for DevComponents DotNetBar's ComboBoxEx (an owner-drawn ComboBox with a Style), the
' style enums eDotNetBarStyle and eCornerType, and ElementStyle (look settings, stored only).
Namespace DevComponents.DotNetBar
  Public Enum eDotNetBarStyle
    OfficeXP = 0
    Office2007 = 5
    StyleManagerControlled = 9
  End Enum

  Public Enum eCornerType
    Inherit
    Square
    Rounded
    Diagonal
  End Enum

  Public Class ElementStyle
    Inherits Component
    Public Property CornerType As eCornerType
    Public Property Name As String
    Public Property TextColor As Color = Color.Empty
    Public Property [Class] As String
  End Class
End Namespace

Namespace DevComponents.DotNetBar.Controls
  Public Class ComboBoxEx
    Inherits ComboBox
    Public Property Style As DevComponents.DotNetBar.eDotNetBarStyle

    ' A value in another type than the value column (text "1" for key 1) selects that row, as on
    ' .NET; Mono's ComboBox compares it unconverted and selects nothing.
    Public Shadows Property SelectedValue As Object
      Get
        Return MyBase.SelectedValue
      End Get
      Set(value As Object)
        MyBase.SelectedValue = value
        If SelectedIndex >= 0 OrElse value Is Nothing OrElse ValueMember = "" Then Return
        For i = 0 To Items.Count - 1
          If Convert.ToString(FilterItemOnProperty(Items(i), ValueMember)) = Convert.ToString(value) Then SelectedIndex = i : Return
        Next
      End Set
    End Property

    ' The designers set DrawMode OwnerDrawFixed, so each item's text is drawn here.
    Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
      e.DrawBackground()
      If e.Index >= 0 AndAlso e.Index < Items.Count Then
        Dim c = If((e.State And DrawItemState.Selected) <> 0, SystemColors.HighlightText, ForeColor)
        Using b As New SolidBrush(c)
          e.Graphics.DrawString(GetItemText(Items(e.Index)), Font, b, e.Bounds.X + 1, e.Bounds.Y + 1)
        End Using
      End If
      e.DrawFocusRectangle()
      MyBase.OnDrawItem(e)
    End Sub
  End Class
End Namespace
