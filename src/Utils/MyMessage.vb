Imports System.Windows.Forms

Namespace Utils
Public Class MyMessage
    ''' <summary>
    ''' Caches the message texts across calls, so the database is read only while this view is
    ''' empty.
    ''' </summary>
    Dim meldungstexte As New DataView

    Public Sub dispose()
        meldungstexte.Dispose()
    End Sub

    Public Function Get_Meldungstext(i As Integer) As String

        Dim t As New DB.clsMeldungstexte

        t.cpMainConnectionProvider = conn

        ' The table loads on the first call. If the loaded table has no rows, Count stays 0 and it
        ' is fetched again on every call.
        If meldungstexte.Count = 0 Then meldungstexte.Table = t.SelectAll()
        ' Sorting on meldungtextnr is what makes Find(i) search that column.
        meldungstexte.Sort = "meldungstextnr"


        ' Find returns -1 when no row has this number. Item(-1) then throws, and the Catch turns
        ' that into an empty string.
        Dim y As Integer = meldungstexte.Find(i)
        Try
            ' The text is taken from the third column of the row, index 2.
            Get_Meldungstext = meldungstexte.Item(y).Item(2)
        Catch
            Get_Meldungstext = ""
        End Try
        ' Only the query object is disposed here; the loaded table stays referenced by the cached
        ' view.
        t.Dispose()

    End Function

    ''' <summary>
    ''' Returns the MsgBoxResult value as an Integer, and always shows only an OK button.
    ''' </summary>
    Public Function show_standardmessage(i As Integer, typ As MsgBoxStyle) As Integer

        Return ShowMyDialog(Get_Meldungstext(i), typ, MsgBoxStyle.OkOnly)

    End Function

    Public Function Show_MessageYesNo(i As Integer) As MsgBoxResult

        Return ShowMyDialog(Get_Meldungstext(i), MsgBoxStyle.Question, MsgBoxStyle.YesNo)

    End Function

    Public Function show_standardmessage_ReplaceText(i As Integer, typ As MsgBoxStyle, Text1 As String, Text2 As String) As Integer



        Dim SMsg As String = Get_Meldungstext(i)
        ' Replace substitutes every occurrence. Because #1 is replaced first, any "#2" inside
        ' Text1 is then replaced by Text2 as well.
        SMsg = SMsg.Replace("#1", Text1)
        SMsg = SMsg.Replace("#2", Text2)


        Return ShowMyDialog(SMsg, typ, MsgBoxStyle.OkOnly)

    End Function

    Public Function show_MessageYesNo_ReplaceText(i As Integer, Text1 As String, Text2 As String) As MsgBoxResult

        Dim SMsg As String = Get_Meldungstext(i)
        SMsg = SMsg.Replace("#1", Text1)
        SMsg = SMsg.Replace("#2", Text2)

        Return ShowMyDialog(SMsg, MsgBoxStyle.Question, MsgBoxStyle.YesNo)

    End Function

    ''' <summary>
    ''' Applies the same #1/#2 substitution as the Show methods, but without showing a dialog.
    ''' </summary>
    Public Function ReplaceTextinMSG(OrgText As String, Text1 As String, Text2 As String) As String
        OrgText = OrgText.Replace("#1", Text1)
        OrgText = OrgText.Replace("#2", Text2)
        Return OrgText
    End Function

    Public Function Show_MessageYesNoCancel(i As Integer) As MsgBoxResult

        Return ShowMyDialog(Get_Meldungstext(i), MsgBoxStyle.Question, MsgBoxStyle.YesNoCancel)

    End Function



    ''' <summary>
    ''' Hides every button and icon, then shows only those matching Buttons and ImageStyle. A value
    ''' outside the listed cases leaves no button or no icon visible.
    ''' </summary>
    Public Function ShowMyDialog(msgtext As String, ImageStyle As MsgBoxStyle, Buttons As MsgBoxStyle) As MsgBoxResult

        Dim tmpMsg As New frmMsgBox()


        tmpMsg.btnno.Visible = False
        tmpMsg.btnAbbruch.Visible = False
        tmpMsg.btnYes.Visible = False
        tmpMsg.btnOK.Visible = False

        Select Case Buttons
            Case MsgBoxStyle.OkCancel
                tmpMsg.btnOK.Visible = True
                tmpMsg.btnAbbruch.Visible = True
            Case MsgBoxStyle.YesNo
                tmpMsg.btnYes.Visible = True
                tmpMsg.btnno.Visible = True
            Case MsgBoxStyle.YesNoCancel
                tmpMsg.btnYes.Visible = True
                tmpMsg.btnno.Visible = True
                tmpMsg.btnAbbruch.Visible = True
            Case MsgBoxStyle.OkOnly
                tmpMsg.btnOK.Visible = True
        End Select

        tmpMsg.imgCritical.Visible = False
        tmpMsg.imgExclamation.Visible = False
        tmpMsg.imgInformation.Visible = False
        tmpMsg.imgQuestion.Visible = False

        Select Case ImageStyle
            Case MsgBoxStyle.Critical
                tmpMsg.imgCritical.Visible = True
            Case MsgBoxStyle.Exclamation
                tmpMsg.imgExclamation.Visible = True
            Case MsgBoxStyle.Information
                tmpMsg.imgInformation.Visible = True
            Case MsgBoxStyle.Question
                tmpMsg.imgQuestion.Visible = True
        End Select

        Dim i As Integer
        tmpMsg.txtmsg.Text = msgtext

        ' ShowDialog blocks until the form closes, so DialogResult is read only after the user has
        ' answered.
        tmpMsg.ShowDialog()
        Select Case tmpMsg.DialogResult
            ' Abort and Cancel both map to Cancel. Any result not listed leaves i at 0.
            Case DialogResult.Abort, DialogResult.Cancel
                i = MsgBoxResult.Cancel
            Case DialogResult.No
                i = MsgBoxResult.No
            Case DialogResult.Yes
                i = MsgBoxResult.Yes
            Case DialogResult.OK
                i = MsgBoxResult.Ok
        End Select
        ' Disposal comes after the result has been read, because the form's DialogResult is needed
        ' first.
        tmpMsg.Dispose()
        Return i

    End Function
End Class
End Namespace
