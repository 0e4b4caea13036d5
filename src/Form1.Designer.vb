<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
  Inherits System.Windows.Forms.Form

  'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.ComboBoxEx1 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
    Me.AdvTree1 = New DevComponents.AdvTree.AdvTree()
    Me.Node1 = New DevComponents.AdvTree.Node()
    Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
    Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
    CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'ComboBoxEx1
    '
    Me.ComboBoxEx1.DisplayMember = "Text"
    Me.ComboBoxEx1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.ComboBoxEx1.FormattingEnabled = True
    Me.ComboBoxEx1.ItemHeight = 14
    Me.ComboBoxEx1.Location = New System.Drawing.Point(136, 88)
    Me.ComboBoxEx1.Name = "ComboBoxEx1"
    Me.ComboBoxEx1.Size = New System.Drawing.Size(121, 20)
    Me.ComboBoxEx1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.ComboBoxEx1.TabIndex = 0
    '
    'AdvTree1
    '
    Me.AdvTree1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
    Me.AdvTree1.AllowDrop = True
    Me.AdvTree1.BackColor = System.Drawing.SystemColors.Window
    '
    '
    '
    Me.AdvTree1.BackgroundStyle.Class = "TreeBorderKey"
    Me.AdvTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.AdvTree1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
    Me.AdvTree1.Location = New System.Drawing.Point(45, 7)
    Me.AdvTree1.Name = "AdvTree1"
    Me.AdvTree1.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
    Me.AdvTree1.NodesConnector = Me.NodeConnector1
    Me.AdvTree1.NodeStyle = Me.ElementStyle1
    Me.AdvTree1.PathSeparator = ";"
    Me.AdvTree1.Size = New System.Drawing.Size(100, 100)
    Me.AdvTree1.Styles.Add(Me.ElementStyle1)
    Me.AdvTree1.TabIndex = 1
    Me.AdvTree1.Text = "AdvTree1"
    '
    'Node1
    '
    Me.Node1.Expanded = True
    Me.Node1.Name = "Node1"
    Me.Node1.Text = "Node1"
    '
    'NodeConnector1
    '
    Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
    '
    'ElementStyle1
    '
    Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.ElementStyle1.Name = "ElementStyle1"
    Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(284, 261)
    Me.Controls.Add(Me.AdvTree1)
    Me.Controls.Add(Me.ComboBoxEx1)
    Me.Name = "Form1"
    Me.Text = "Form1"
    CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents ComboBoxEx1 As DevComponents.DotNetBar.Controls.ComboBoxEx
  Friend WithEvents AdvTree1 As DevComponents.AdvTree.AdvTree
  Friend WithEvents Node1 As DevComponents.AdvTree.Node
  Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
  Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
End Class
