<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What every test shares: the host's part (as the example does it) and answering dialogs from code.
Public Module Env
    Public ReadOnly ConnectionString As String = Environment.GetEnvironmentVariable("ALLG_CS")
    Public ReadOnly TempDir As String = Path.Combine(Path.GetTempPath(), "allg-tests")
    Public ReadOnly Events As New List(Of String)
    Public WithEvents Handler As New _Generic_Event_Handler.Generic_Event_Handler

    ' Writes the encrypted connection file and shows the control on a form for Type and KeyValue.
    Public Function Host(ByVal type As String, Optional ByVal key As Integer = -1) As AllgMainObjekte
        Directory.CreateDirectory(TempDir)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        Dim file = Path.Combine(TempDir, "connection.dat")
        IO.File.WriteAllText(file, Crypto.EncryptText(ConnectionString, DB.DB_Connection.Password), DB.DB_Connection.FileEncoding)
        Dim frm As New Form With {.Width = 1100, .Height = 600}
        Dim ctl As New AllgMainObjekte With {.Dock = DockStyle.Fill}
        frm.Controls.Add(ctl)
        frm.Show()
        ctl.ConnectionFilename = file
        ctl.Mitarbeiternr = 1
        ctl.TempFilePath = TempDir
        ctl.tag_externe_ma = "ext;extern"
        ctl.Generic_Event_Handler = Handler
        ctl.Type = type
        ctl.KeyValue = key
        Events.Clear()
        Return ctl
    End Function

    ' Creates a record of the shown type with "Neu" and saves it under the given name.
    Public Function NewRecord(ByVal ctl As AllgMainObjekte, ByVal name As String) As Integer
        ctl.TSBtnAddNew.PerformClick()
        ctl.txtBezeichnung.Text = name
        If ctl.Type = "Personal" Then ctl.txtTGNummer.Text = name
        ctl.TSBtnSave.PerformClick()
        Return ctl.KeyValue
    End Function

    ' Runs act on the next open form of type T as soon as it shows (the form is modal at that time).
    Public Sub Answer(Of T As Form)(ByVal act As Action(Of T))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        act(CType(f, T))
                                        Return
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ' Notes the message box's text and presses its button of that name.
    Public Sub AnswerMsg(ByVal button As String, ByVal texts As List(Of String))
        Answer(Of frmMsgBox)(Sub(m)
                                 texts.Add(m.txtmsg.Text)
                                 CType(m.pnlButtons.Controls(button), Button).PerformClick()
                             End Sub)
    End Sub

    ' Runs sql with the values as parameters @p0, @p1, ...
    Public Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using a As New SqlClient.SqlDataAdapter(sql, ConnectionString)
            For i = 0 To values.Length - 1
                a.SelectCommand.Parameters.AddWithValue("@p" & i, values(i))
            Next
            a.Fill(dt)
        End Using
        Return dt
    End Function

    ' A relation row of a relation class between ObjektNr1 and ObjektNr2.
    Public Function Relate(ByVal cls As String, ByVal nr1 As Integer, ByVal nr2 As Integer) As Integer
        Dim r As Object = Nothing
        Call New _DataClass.DataClass().CreateNew("_DataClass.db." & cls, r)
        Relate = r.add_new()
        r.set_ObjektNr1(nr1)
        r.set_ObjektNr2(nr2)
        r.save_data()
    End Function

    ' The grid row of a relation, made current.
    Public Function RowOf(ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal id As Integer) As Integer
        Dim dt = CType(grid.DataSource, DataTable)
        RowOf = dt.Rows.IndexOf(dt.Select("id = " & id)(0))
        grid.Bookmark = RowOf
    End Function

    Private Sub Handler_MainObject_Saved(ByVal key As Integer, ByVal parentid As Integer) Handles Handler.MainObject_Saved
        Events.Add("MainObject_Saved " & key)
    End Sub
    Private Sub Handler_Object_saved(ByVal key As Integer, ByVal parentid As Integer, ByVal form As Object) Handles Handler.Object_saved
        Events.Add("Object_saved " & key)
    End Sub
    Private Sub Handler_MainObject_Created(ByVal key As Integer, ByVal parentid As Integer, ByVal form As Object) Handles Handler.MainObject_Created
        Events.Add("MainObject_Created " & key & " " & parentid)
    End Sub
    Private Sub Handler_Update_Treesearch(ByVal form As Object) Handles Handler.Update_Treesearch
        Events.Add("Update_Treesearch")
    End Sub
    Private Sub Handler_Object_Delete(ByVal key As Integer, ByVal parentid As Integer, ByVal form As Object) Handles Handler.Object_Delete
        Events.Add("Object_Delete " & key)
    End Sub
    Private Sub Handler_MainObjectDeleted(ByVal key As Integer, ByVal parentid As Integer) Handles Handler.MainObjectDeleted
        Events.Add("MainObjectDeleted " & key)
    End Sub
    Private Sub Handler_Object_Deleted(ByVal key As Integer, ByVal parentid As Integer, ByVal form As Object) Handles Handler.Object_Deleted
        Events.Add("Object_Deleted " & key)
    End Sub
End Module
