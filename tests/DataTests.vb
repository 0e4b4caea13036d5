Imports System.Data.SqlTypes

' Jobs 1, 2 and 15: connecting, showing a record, the data-access classes; and the rules they rest on.
Public Class DataTests

    ''' <summary>
    ''' The Globals tables are replaced with empty ones before Host runs, so the type names and
    ''' relation count asserted below can only come from what the new connection loads.
    ''' </summary>
    <Fact>
    Public Sub Connect_reads_object_types_and_relation_rules()
        _AllgMainObjekte.Globals.Objekt = New DataTable
        _AllgMainObjekte.Globals.Objekt_Beziehung = New DataTable
        Dim ctl = Host("Personal")
        ctl.TargetObjekt = "_AllgMainObjekte.db.Personal_Funktionstelle"
        Assert.Equal("_AllgMainObjekte.db.Personal_Funktionstelle", ctl.TargetObjekt)
        ' Host stores the connection string encrypted in a file, so this equality expects the
        ' control to decrypt it back to the plain ALLG_CS value.
        Assert.Equal(ConnectionString, _AllgMainObjekte.Globals.sConnectionString)
        ' Five object types are expected, in row order, with six relation rules.
        Assert.Equal({"Berechtigung", "Funktionstelle", "Personal", "Plattform", "Server"},
                     _AllgMainObjekte.Globals.Objekt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Bezeichnung"))).ToArray())
        Assert.Equal(6, _AllgMainObjekte.Globals.Objekt_Beziehung.Rows.Count)
    End Sub

    <Fact>
    Public Sub Show_record_loads_common_and_person_fields_title_report_button()
        Dim pc = Host("Personal")
        ' Both records are saved through the control. The second one then loses its creation date
        ' and gets Sequenz 4 directly in the database, where the control cannot see the change.
        Dim key = NewRecord(pc, "Show Person"), undated = NewRecord(pc, "Ohne Datum")
        Query("UPDATE Personal SET Erstellt_am = NULL, Sequenz = 4 WHERE Keyvalue = @p0", undated)
        ' A second Host call closes the earlier form and loads the first record into a fresh
        ' control.
        Dim ctl = Host("Personal", key)
        Assert.True(ctl.GroupBox2.Visible)
        Assert.Equal("Show Person", ctl.txtBezeichnung.Text)
        ' NewRecord also writes the name into txtTGNummer for Personal, which is why both boxes
        ' show it.
        Assert.Equal("Show Person", ctl.txtTGNummer.Text)
        Assert.Equal(key.ToString, ctl.txtPrimaryKey.Text)
        ' The caption is built as type, colon, space and the record's Bezeichnung.
        Assert.Equal("Personal: Show Person", ctl.ParentForm.Text)
        Assert.True(ctl.txtName.Visible And ctl.cbboxVerantwTKBMA.Visible And ctl.tsbtnReport.Visible)
        Assert.False(ctl.cbboxVerwaltungMit.Visible)
        Assert.True(ctl.cbboxHauptnutzer.Items.Count > 0)
        Assert.True(ctl.TSBtnSave.Enabled)
        Assert.False(ctl.isDirty)
        ' A record without a creation date shows its own fields, none left from the record before.
        ctl.KeyValue = undated
        Assert.Equal({"", "4"}, {ctl.txtErstelltam.Text, ctl.txtSequenz.Value.ToString})
    End Sub

    ' Each selection type shows its own fields: 1 function fields (CID read-only), 0/3/4 administration lists.
    <Theory>
    <InlineData("Funktionstelle")>
    <InlineData("Berechtigung")>
    Public Sub Show_record_shows_the_fields_of_its_selection_type(ByVal type As String)
        Dim ctl = Host(type)
        Dim key = NewRecord(ctl, "Sel " & type)
        ' The record is reopened through Host so its fields come from the database rather than
        ' from the save.
        ctl = Host(type, key)
        Dim funktion = (type = "Funktionstelle")
        Assert.Equal(funktion, ctl.txtFunktionsstelle.Visible)
        Assert.Equal(Not funktion, ctl.cbboxVerwaltungMit.Visible)
        Assert.Equal(Not funktion, ctl.cbCID.Enabled)
        Assert.False(ctl.txtName.Visible)
        ' Only the non-function types are expected to fill the administration list, with exactly
        ' three entries.
        If Not funktion Then Assert.Equal(3, ctl.cbboxVerwaltungDurch.Items.Count)
    End Sub

    <Fact>
    Public Sub Unknown_key_shows_an_empty_record_that_can_be_added_to()
        ' Key 987654 is expected to match no Server row, so the control shows a blank record
        ' instead of failing.
        Dim ctl = Host("Server", 987654)
        Assert.True(ctl.GroupBox2.Visible)
        Assert.Equal("", ctl.txtBezeichnung.Text)
        Dim key = NewRecord(ctl, "Server unter unbekannt")
        ' A record added while an unknown key is shown is stored with Parentid 0.
        Assert.Equal(0, CInt(Query("SELECT Parentid FROM Server WHERE Keyvalue = " & key).Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub Selection_types_and_relation_rules()
        ' Host runs only for its side effects: it connects and loads the Globals tables that the
        ' calls below read.
        Host("Personal")
        Dim dc As New _DataClass.DataClass
        Assert.Equal(2, dc.Get_Selectiontype("Personal"))
        Assert.Equal(-1, dc.Get_Selectiontype("Gibtesnicht"))
        Assert.Equal("Server", dc.Get_SelectionTypeText(4))
        Dim target As String = "", change As Boolean
        ' Check_Beziehung fills target and change by reference. Types 1 then 2 give the
        ' Personal_FunktionStelle class with change True. Types 2 then 0 give
        ' Personal_Berechtigung with change False. Types 4 then 2 have no rule and return False.
        Assert.True(_AllgMainObjekte.Globals.Check_Beziehung(target, 1, 2, change))
        Assert.Equal("_DataClass.db.Personal_FunktionStelle", target)
        Assert.True(change)
        Assert.True(_AllgMainObjekte.Globals.Check_Beziehung(target, 2, 0, change))
        Assert.Equal("_DataClass.db.Personal_Berechtigung", target)
        Assert.False(change)
        Assert.False(_AllgMainObjekte.Globals.Check_Beziehung(target, 4, 2, change))
    End Sub

    <Fact>
    Public Sub ClsObjekt_and_clsObjektBeziehung_insert_update_select_delete()
        Host("Personal")
        Dim o As New DB.clsObjekt With {.cpMainConnectionProvider = _AllgMainObjekte.Globals.conn, .iObjektnr = New SqlInt32(50),
            .sBezeichnung = "Testobjekt", .bAktiv = True, .daErstellt_am = New SqlDateTime(2020, 1, 2)}
        Assert.True(o.Insert())
        o.sBezeichnung = "Geändert"
        Assert.True(o.Update())
        ' This second instance carries only the key, so the values asserted below can only come
        ' from what SelectOne reads back.
        Dim one = New DB.clsObjekt With {.iObjektnr = New SqlInt32(50)}
        Assert.Equal(1, one.SelectOne().Rows.Count)
        Assert.Equal("Geändert", one.sBezeichnung.Value)
        Assert.Equal(New Date(2020, 1, 2), one.daErstellt_am.Value)
        Assert.True(one.bAktiv.Value)
        ' Six rows are expected: the five seeded objects plus this test's object 50.
        Assert.Equal(6, one.SelectAll().Rows.Count)
        Assert.True(o.Delete())
        Assert.Equal(0, one.SelectOne().Rows.Count)

        Dim b As New DB.clsObjektBeziehung With {.iObjekt_BeziehungNr = New SqlInt32(60), .iObjekt1 = New SqlInt32(3),
            .iObjekt2 = New SqlInt32(4), .bAktiv = False, .sObjektname = "x", .bKey_Umdrehen = True}
        Assert.True(b.Insert())
        b.sObjektname = "y"
        Assert.True(b.Update())
        Dim bo As New DB.clsObjektBeziehung With {.iObjekt_BeziehungNr = New SqlInt32(60)}
        bo.SelectOne()
        Assert.Equal("y", bo.sObjektname.Value)
        Assert.Equal(4, bo.iObjekt2.Value)
        ' Seven rows are expected while relation 60 exists, and six again after it is deleted.
        Assert.Equal(7, bo.SelectAll().Rows.Count)
        Assert.True(b.Delete())
        Assert.Equal(6, bo.SelectAll().Rows.Count)
    End Sub

    <Fact>
    Public Sub Stored_procedure_error_comes_back_as_exception()
        Host("Personal")
        ' Objektnr 2 is already present among the seeded objects, so the insert's stored procedure
        ' fails.
        Dim o As New DB.clsObjekt With {.iObjektnr = New SqlInt32(2), .sBezeichnung = "Doppelt"}
        Dim ex = Assert.Throws(Of Exception)(Function() o.Insert())
        Assert.Equal("clsObjekt::Insert::Error occured.", ex.Message)
        Assert.IsType(Of SqlClient.SqlException)(ex.InnerException)
        ' Five rows are still expected, so the failed insert added nothing.
        Assert.Equal(5, New DB.clsObjekt().SelectAll().Rows.Count)
    End Sub
End Class
