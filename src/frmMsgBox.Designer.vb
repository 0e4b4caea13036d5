<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsgBox
    Inherits System.Windows.Forms.Form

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
        Me.imgCritical = New System.Windows.Forms.PictureBox()
        Me.imgExclamation = New System.Windows.Forms.PictureBox()
        Me.imgInformation = New System.Windows.Forms.PictureBox()
        Me.imgQuestion = New System.Windows.Forms.PictureBox()
        Me.txtmsg = New System.Windows.Forms.TextBox()
        Me.pnlButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnAbbruch = New System.Windows.Forms.Button()
        Me.btnno = New System.Windows.Forms.Button()
        Me.btnYes = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        CType(Me.imgCritical, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgExclamation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgQuestion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgCritical, imgExclamation, imgInformation, imgQuestion (one place; one is shown)
        '
        Me.imgCritical.Location = New System.Drawing.Point(12, 12)
        Me.imgCritical.Name = "imgCritical"
        Me.imgCritical.Size = New System.Drawing.Size(32, 32)
        Me.imgCritical.TabStop = False
        Me.imgExclamation.Location = New System.Drawing.Point(12, 12)
        Me.imgExclamation.Name = "imgExclamation"
        Me.imgExclamation.Size = New System.Drawing.Size(32, 32)
        Me.imgExclamation.TabStop = False
        Me.imgInformation.Location = New System.Drawing.Point(12, 12)
        Me.imgInformation.Name = "imgInformation"
        Me.imgInformation.Size = New System.Drawing.Size(32, 32)
        Me.imgInformation.TabStop = False
        Me.imgQuestion.Location = New System.Drawing.Point(12, 12)
        Me.imgQuestion.Name = "imgQuestion"
        Me.imgQuestion.Size = New System.Drawing.Size(32, 32)
        Me.imgQuestion.TabStop = False
        '
        'txtmsg
        '
        Me.txtmsg.BackColor = System.Drawing.SystemColors.Control
        Me.txtmsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtmsg.Location = New System.Drawing.Point(56, 12)
        Me.txtmsg.Multiline = True
        Me.txtmsg.Name = "txtmsg"
        Me.txtmsg.ReadOnly = True
        Me.txtmsg.Size = New System.Drawing.Size(316, 76)
        Me.txtmsg.TabIndex = 1
        Me.txtmsg.TabStop = False
        '
        'pnlButtons: right to left, so hidden buttons leave no gaps
        '
        Me.pnlButtons.Controls.Add(Me.btnAbbruch)
        Me.pnlButtons.Controls.Add(Me.btnno)
        Me.pnlButtons.Controls.Add(Me.btnYes)
        Me.pnlButtons.Controls.Add(Me.btnOK)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlButtons.Location = New System.Drawing.Point(0, 96)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(6)
        Me.pnlButtons.Size = New System.Drawing.Size(384, 41)
        Me.pnlButtons.TabIndex = 0
        '
        'btnAbbruch
        '
        Me.btnAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbruch.Name = "btnAbbruch"
        Me.btnAbbruch.Size = New System.Drawing.Size(75, 23)
        Me.btnAbbruch.TabIndex = 3
        Me.btnAbbruch.Text = "Abbruch"
        Me.btnAbbruch.UseVisualStyleBackColor = True
        '
        'btnno
        '
        Me.btnno.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnno.Name = "btnno"
        Me.btnno.Size = New System.Drawing.Size(75, 23)
        Me.btnno.TabIndex = 2
        Me.btnno.Text = "Nein"
        Me.btnno.UseVisualStyleBackColor = True
        '
        'btnYes
        '
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(75, 23)
        Me.btnYes.TabIndex = 1
        Me.btnYes.Text = "Ja"
        Me.btnYes.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmMsgBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 137)
        Me.Controls.Add(Me.txtmsg)
        Me.Controls.Add(Me.imgCritical)
        Me.Controls.Add(Me.imgExclamation)
        Me.Controls.Add(Me.imgInformation)
        Me.Controls.Add(Me.imgQuestion)
        Me.Controls.Add(Me.pnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMsgBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Meldung"
        CType(Me.imgCritical, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgExclamation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgQuestion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgCritical As System.Windows.Forms.PictureBox
    Friend WithEvents imgExclamation As System.Windows.Forms.PictureBox
    Friend WithEvents imgInformation As System.Windows.Forms.PictureBox
    Friend WithEvents imgQuestion As System.Windows.Forms.PictureBox
    Friend WithEvents txtmsg As System.Windows.Forms.TextBox
    Friend WithEvents pnlButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnAbbruch As System.Windows.Forms.Button
    Friend WithEvents btnno As System.Windows.Forms.Button
    Friend WithEvents btnYes As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
