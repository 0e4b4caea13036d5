' The host's part: shows one record of the object database in the AllgMainObjekte control.
' Usage: Example.exe "<connection string>" <Type> <KeyValue> [0|1]
' With 0 or 1 it opens frmSetNeueBeziehung of that Type for the record instead.
Module Program
    ''' <summary>
    ''' Path of the encrypted connection string written in Main; NewControl passes it to every
    ''' control through ConnectionFilename.
    ''' </summary>
    Private ConnectionFile As String
    Private TempPath As String
    ''' <summary>
    ''' One handler instance is shared by every control, so the single Object_Delete subscription in
    ''' Main covers all windows.
    ''' </summary>
    Private ReadOnly Handler As New _Generic_Event_Handler.Generic_Event_Handler

    Sub Main(ByVal args As String())
        TempPath = Path.Combine(Path.GetTempPath(), "AllgMainObjekte")
        Directory.CreateDirectory(TempPath)
        ConnectionFile = Path.Combine(TempPath, "connection.dat")
        File.WriteAllText(ConnectionFile, _AllgMainObjekte.Crypto.EncryptText(args(0), _AllgMainObjekte.DB.DB_Connection.Password), _AllgMainObjekte.DB.DB_Connection.FileEncoding)
        AddHandler Handler.Object_Delete, AddressOf Object_Delete
        ' A fourth argument switches to the relation dialog, with args(3) as its numeric Type.
        If args.Length > 3 Then
            ' This control is never placed on a form; it only supplies the record's label for the
            ' dialog.
            Dim ctl As _AllgMainObjekte.AllgMainObjekte = NewControl(args(1), CInt(args(2)))
            Dim frm As New _AllgMainObjekte.frmSetNeueBeziehung
            frm.Type = CInt(args(3))
            frm.Mitarbeiternr = 1
            frm.Sourceid = CInt(args(2))
            frm.SourceBezeichnung = ctl.txtBezeichnung.Text
            AddHandler frm.C1Beziehungen_DoubleClicked, AddressOf OpenRecord
            Application.Run(frm)
        Else
            ' Closing this first window ends Application.Run and so the program, even while
            ' windows opened later are still showing.
            Application.Run(RecordForm(args(1), CInt(args(2))))
        End If
    End Sub

    Private Function NewControl(ByVal type As String, ByVal key As Integer, Optional ByVal frm As Form = Nothing) As _AllgMainObjekte.AllgMainObjekte
        Dim ctl As New _AllgMainObjekte.AllgMainObjekte
        If frm IsNot Nothing Then
            ctl.Dock = DockStyle.Fill
            frm.Controls.Add(ctl)
        End If
        ctl.ConnectionFilename = ConnectionFile
        ctl.Mitarbeiternr = 1
        ctl.TempFilePath = TempPath
        ctl.tag_externe_ma = "ext;extern"
        ctl.Generic_Event_Handler = Handler
        AddHandler ctl.Beziehungen_DoubleClicked, AddressOf OpenRecord
        ctl.Type = type
        ctl.KeyValue = key
        Return ctl
    End Function

    Private Function RecordForm(ByVal type As String, ByVal key As Integer) As Form
        Dim frm As New Form With {.Width = 1100, .Height = 600}
        NewControl(type, key, frm)
        Return frm
    End Function

    ''' <summary>
    ''' newWindows is ignored, so every double-click opens a separate window for the chosen record.
    ''' </summary>
    Private Sub OpenRecord(ByVal keyvalue As Integer, ByVal typ As String, ByVal newWindows As Boolean)
        RecordForm(typ, keyvalue).Show()
    End Sub

    ''' <summary>
    ''' Only direct children of the given form are searched, and each AllgMainObjekte found there
    ''' receives the delete.
    ''' </summary>
    Private Sub Object_Delete(ByVal key As Integer, ByVal parentid As Integer, ByVal form As Object)
        For Each c As Control In CType(form, Form).Controls
            If TypeOf c Is _AllgMainObjekte.AllgMainObjekte Then CType(c, _AllgMainObjekte.AllgMainObjekte).Delete_Entry(key, parentid, form, False)
        Next
    End Sub
End Module
