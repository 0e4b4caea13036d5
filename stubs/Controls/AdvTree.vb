' Stand-in for DevComponents AdvTree: AdvTree (a painted tree whose click selects a node),
' Node, NodeConnector (line colour) and NodeCollection.
Namespace DevComponents.AdvTree
  Public Class Node
    Inherits Component
    Public ReadOnly Property Nodes As NodeCollection
    Public Property Tag As Object
    Public Property Name As String
    Public Property Text As String
    Public Property Parent As Node
    Friend Tree As AdvTree
    Private _expanded As Boolean

    Public Sub New()
      Nodes = New NodeCollection(Me, Nothing)
    End Sub

    Public Property Expanded As Boolean
      Get
        Return _expanded
      End Get
      Set(value As Boolean)
        _expanded = value
        If TreeControl IsNot Nothing Then TreeControl.Invalidate()
      End Set
    End Property

    Public ReadOnly Property TreeControl As AdvTree
      Get
        Return If(Parent Is Nothing, Tree, Parent.TreeControl)
      End Get
    End Property

    Public ReadOnly Property Level As Integer
      Get
        Return If(Parent Is Nothing, 0, Parent.Level + 1)
      End Get
    End Property
  End Class

  ' Child nodes of a node or of the tree; the tree's SelectedNodes is one without an owner.
  Public Class NodeCollection
    Inherits System.Collections.ObjectModel.Collection(Of Node)
    Private ReadOnly owner As Node, tree As AdvTree, holdsChildren As Boolean

    Friend Sub New(owner As Node, tree As AdvTree, Optional holdsChildren As Boolean = True)
      Me.owner = owner : Me.tree = tree : Me.holdsChildren = holdsChildren
    End Sub

    Public Sub AddRange(nodes As Node())
      For Each n In nodes : Add(n) : Next
    End Sub

    Protected Overrides Sub InsertItem(index As Integer, item As Node)
      MyBase.InsertItem(index, item)
      If holdsChildren Then item.Parent = owner : item.Tree = tree
      Changed()
    End Sub

    Protected Overrides Sub ClearItems()
      MyBase.ClearItems() : Changed()
    End Sub

    Private Sub Changed()
      Dim t = If(owner Is Nothing, tree, owner.TreeControl)
      If t IsNot Nothing Then t.Invalidate()
    End Sub
  End Class

  Public Class NodeConnector
    Inherits Component
    Public Property LineColor As Color = SystemColors.ControlText
  End Class

  Public Class AdvTree
    Inherits Control
    Implements ISupportInitialize
    Public ReadOnly Property Nodes As NodeCollection
    Public ReadOnly Property SelectedNodes As NodeCollection
    Public ReadOnly Property Styles As New List(Of DevComponents.DotNetBar.ElementStyle)
    Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
    Public Property NodesConnector As NodeConnector
    Public Property NodeStyle As DevComponents.DotNetBar.ElementStyle
    Public Property PathSeparator As String = "\"
    Public Property LicenseKey As String

    Public Sub New()
      Nodes = New NodeCollection(Nothing, Me)
      SelectedNodes = New NodeCollection(Nothing, Me, False)
      SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
      BackColor = SystemColors.Window
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      Invalidate()
    End Sub

    ' Nodes in display order: every root node and the children of expanded nodes.
    Private Function VisibleNodes(Optional c As NodeCollection = Nothing, Optional l As List(Of Node) = Nothing) As List(Of Node)
      If l Is Nothing Then l = New List(Of Node) : c = Nodes
      For Each n In c
        l.Add(n)
        If n.Expanded Then VisibleNodes(n.Nodes, l)
      Next
      Return l
    End Function

    ''' <summary>
    ''' Paints only text and connector lines, with no expand buttons, node images or scroll bars as
    ''' DevComponents AdvTree has, so a node opens only when code sets Expanded.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      Dim g = e.Graphics, y = 2, h = Font.Height + 4
      Using p As New Pen(If(NodesConnector Is Nothing, SystemColors.ControlDark, NodesConnector.LineColor))
        For Each n In VisibleNodes()
          Dim x = 4 + 16 * n.Level
          If n.Level > 0 Then g.DrawLines(p, {New Point(x - 10, y - 2), New Point(x - 10, y + h \ 2), New Point(x - 2, y + h \ 2)})
          Dim sel = SelectedNodes.Contains(n)
          If sel Then g.FillRectangle(SystemBrushes.Highlight, x, y, g.MeasureString(n.Text, Font).Width, h - 1)
          Dim c = If(sel, SystemColors.HighlightText, If(NodeStyle Is Nothing OrElse NodeStyle.TextColor.IsEmpty, ForeColor, NodeStyle.TextColor))
          Using b As New SolidBrush(c)
            g.DrawString(n.Text, Font, b, x, y + 2)
          End Using
          y += h
        Next
      End Using
      ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
    End Sub

    Private Function NodeAt(y As Integer) As Node
      Dim l = VisibleNodes(), i = (y - 2) \ (Font.Height + 4)
      Return If(y >= 2 AndAlso i < l.Count, l(i), Nothing)
    End Function

    ' A click selects the node under the pointer.
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
      Focus()
      Dim n = NodeAt(e.Y)
      ' Selecting by click raises no selection event here, whereas DevComponents AdvTree raises
      ' AfterNodeSelect.
      If n IsNot Nothing Then SelectedNodes.Clear() : SelectedNodes.Add(n)
      MyBase.OnMouseDown(e)
    End Sub
  End Class
End Namespace
