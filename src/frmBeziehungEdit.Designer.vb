<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBeziehungEdit
    Inherits frmNeueBeziehung

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbAktiv = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbTemporaer (replaced by cbAktiv)
        '
        Me.cbTemporaer.Visible = False
        '
        'cbAktiv
        '
        Me.cbAktiv.AutoSize = True
        Me.cbAktiv.Location = Me.cbTemporaer.Location
        Me.cbAktiv.Name = "cbAktiv"
        Me.cbAktiv.Size = New System.Drawing.Size(50, 17)
        Me.cbAktiv.TabIndex = 5
        Me.cbAktiv.Text = "Aktiv"
        Me.cbAktiv.UseVisualStyleBackColor = True
        Me.Panel1.Controls.Add(Me.cbAktiv)
        '
        'frmBeziehungEdit
        '
        Me.Name = "frmBeziehungEdit"
        Me.Text = "Beziehung bearbeiten"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbAktiv As System.Windows.Forms.CheckBox
End Class
