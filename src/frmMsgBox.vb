''' <summary>
''' Message dialog of Utils.MyMessage: the caller sets the visible buttons and icon and the text;
''' each button closes the dialog with its own DialogResult.
''' </summary>
Public Class frmMsgBox
End Class
