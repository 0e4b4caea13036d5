Namespace Global._MyBeziehungen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Beziehungen
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.C1Beziehungen = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.ctxBeziehungen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NeuesFensterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoeschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.C1Beziehungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxBeziehungen.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1Beziehungen
        '
        Me.C1Beziehungen.AllowUpdate = False
        Me.C1Beziehungen.ContextMenuStrip = Me.ctxBeziehungen
        Me.C1Beziehungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1Beziehungen.Location = New System.Drawing.Point(0, 0)
        Me.C1Beziehungen.Name = "C1Beziehungen"
        Me.C1Beziehungen.Size = New System.Drawing.Size(600, 300)
        Me.C1Beziehungen.TabIndex = 0
        '
        'ctxBeziehungen
        '
        Me.ctxBeziehungen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeuesFensterToolStripMenuItem, Me.BearbeitenToolStripMenuItem, Me.LoeschenToolStripMenuItem})
        Me.ctxBeziehungen.Name = "ctxBeziehungen"
        '
        'NeuesFensterToolStripMenuItem
        '
        Me.NeuesFensterToolStripMenuItem.Name = "NeuesFensterToolStripMenuItem"
        Me.NeuesFensterToolStripMenuItem.Text = "In einem neuen Fenster öffnen"
        '
        'BearbeitenToolStripMenuItem
        '
        Me.BearbeitenToolStripMenuItem.Name = "BearbeitenToolStripMenuItem"
        Me.BearbeitenToolStripMenuItem.Text = "Bearbeiten"
        '
        'LoeschenToolStripMenuItem
        '
        Me.LoeschenToolStripMenuItem.Name = "LoeschenToolStripMenuItem"
        Me.LoeschenToolStripMenuItem.Text = "Löschen"
        '
        'Beziehungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.C1Beziehungen)
        Me.Name = "Beziehungen"
        Me.Size = New System.Drawing.Size(600, 300)
        CType(Me.C1Beziehungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxBeziehungen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents C1Beziehungen As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents ctxBeziehungen As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NeuesFensterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BearbeitenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoeschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
