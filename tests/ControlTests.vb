Imports System.Reflection

' Jobs 3 to 12: what a user does with the control, and the rules these rest on.
Public Class ControlTests

    <Fact>
    Public Sub Save_writes_the_record_and_fires_the_save_events()
        Dim key = NewRecord(Host("Funktionstelle"), "Alt")
        Dim ctl = Host("Funktionstelle", key)
        Dim saved As New List(Of Integer)
        AddHandler ctl.MainObject_Saved, Sub(k) saved.Add(k)
        ctl.txtBezeichnung.Text = "Neu benannt"
        ctl.txtFunktionsstelle.Text = "F-7"
        Assert.True(ctl.isDirty)
        ctl.TSBtnSave.PerformClick()
        Assert.False(ctl.isDirty)
        Dim row = Query("SELECT Bezeichnung, Funktionsstelle, Mutierer FROM Funktionstelle WHERE Keyvalue = @p0", key).Rows(0)
        Assert.Equal({"Neu benannt", "F-7", "1"}, row.ItemArray.Select(Function(v) v.ToString))
        Assert.Equal({"MainObject_Saved " & key, "Object_saved " & key, "Update_Treesearch"}, Events)
        Assert.Equal({key}, saved)
    End Sub

    <Fact>
    Public Sub Save_refuses_external_staff_without_responsible_staff_member()
        Dim ctl = Host("Personal")
        Dim boss = NewRecord(ctl, "Chef")
        Dim key = NewRecord(ctl, "Muster")
        ctl.txtBezeichnung.Text = "Extern Muster"
        Dim texts As New List(Of String)
        AnswerMsg("btnOK", texts)
        ctl.TSBtnSave.PerformClick()
        Assert.Equal({"Externe Mitarbeiter benötigen einen verantwortlichen Mitarbeiter."}, texts)
        Assert.Equal("Muster", Query("SELECT Bezeichnung FROM Personal WHERE Keyvalue = @p0", key).Rows(0)(0))
        ctl.cbboxVerantwTKBMA.SelectedValue = boss
        ctl.cbboxHauptnutzer.SelectedValue = boss
        ctl.TSBtnSave.PerformClick()
        Assert.Equal({"Extern Muster", boss.ToString}, Query("SELECT Bezeichnung, VerantwTKBMA FROM Personal WHERE Keyvalue = @p0", key).Rows(0).ItemArray)
        ctl = Host("Personal", key)
        Assert.Equal({"Chef", "Chef"}, {ctl.cbboxVerantwTKBMA.Text, ctl.cbboxHauptnutzer.Text})
        ctl.txtBeschreibung.Text = "geändert"
        ctl.TSBtnSave.PerformClick()
        Assert.Equal({"geändert", boss.ToString, boss.ToString}, Query("SELECT Beschreibung, VerantwTKBMA, Hauptnutzer FROM Personal WHERE Keyvalue = @p0", key).Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub Dirty_flag_follows_user_edits_only()
        Dim key = NewRecord(Host("Funktionstelle"), "Dirty")
        Dim ctl = Host("Funktionstelle", key)
        Assert.False(ctl.isDirty)
        ctl.cbCID.Checked = Not ctl.cbCID.Checked
        Assert.False(ctl.isDirty)
        ctl.txtSequenz.Value = 5
        Assert.True(ctl.isDirty)
        ctl.Refresh_Details()
        Assert.False(ctl.isDirty)
    End Sub

    <Fact>
    Public Sub New_asks_to_save_and_creates_an_entry_on_the_same_level_with_the_parents_administration_values()
        Dim ctl = Host("Berechtigung")
        Dim parent = NewRecord(ctl, "Eltern")
        ctl.cbboxVerwaltungMit.SelectedValue = 2
        ctl.cbboxVerwaltungDurch.SelectedValue = 3
        ctl.TSBtnSave.PerformClick()
        ctl.Add_Entry(parent)
        Dim shown = ctl.KeyValue
        ctl.txtBeschreibung.Text = "ungespeichert"
        Dim texts As New List(Of String)
        AnswerMsg("btnno", texts)
        Events.Clear()
        ctl.TSBtnAddNew.PerformClick()
        Assert.Equal({"Sollen die Änderungen gespeichert werden?"}, texts)
        Dim child = ctl.KeyValue
        Assert.NotEqual(shown, child)
        Assert.Equal(parent, CInt(Query("SELECT Parentid FROM Berechtigung WHERE Keyvalue = @p0", child).Rows(0)(0)))
        Assert.Equal(2, CInt(ctl.cbboxVerwaltungMit.SelectedValue))
        Assert.Equal(3, CInt(ctl.cbboxVerwaltungDurch.SelectedValue))
        Assert.Contains("MainObject_Created " & child & " " & parent, Events)
        Assert.Equal("", Query("SELECT Beschreibung FROM Berechtigung WHERE Keyvalue = @p0", shown).Rows(0)(0))
        ctl.isDirty = False
        Assert.Equal(0, Query("SELECT Keyvalue FROM Berechtigung WHERE Keyvalue = @p0", child).Rows.Count)
    End Sub

    <Fact>
    Public Sub Parent_values_that_differ_are_marked_red()
        Dim ctl = Host("Server")
        Dim parent = NewRecord(ctl, "Eltern-Server")
        ctl.cbboxVerwaltungMit.SelectedValue = 1
        ctl.TSBtnSave.PerformClick()
        ctl.Add_Entry(parent)
        Assert.Equal(Color.Black, ctl.lblVerwaltungMit.ForeColor)
        ctl.cbboxVerwaltungMit.SelectedValue = 3
        Assert.Equal(Color.Red, ctl.lblVerwaltungMit.ForeColor)
    End Sub

    <Fact>
    Public Sub Delete_asks_fires_Object_Delete_and_Delete_Entry_removes_the_record()
        Dim ctl = Host("Plattform")
        Dim key = NewRecord(ctl, "Weg")
        Dim texts As New List(Of String)
        AnswerMsg("btnYes", texts)
        Events.Clear()
        ctl.TSBtnDelete.PerformClick()
        Assert.Equal({"Soll der Eintrag gelöscht werden?"}, texts)
        Assert.Equal({"Object_Delete " & key, "Update_Treesearch"}, Events)
        ctl.Delete_Entry(key, -1, ctl.ParentForm, False)
        Assert.Equal(0, Query("SELECT Keyvalue FROM Plattform WHERE Keyvalue = @p0", key).Rows.Count)
        Assert.Equal({"MainObjectDeleted " & key, "Object_Deleted " & key}, Events.Skip(2))
    End Sub

    <Fact>
    Public Sub Relations_list_opens_edits_and_deletes_relations()
        Dim fc = Host("Funktionstelle")
        Dim f1 = NewRecord(fc, "Stelle A"), f2 = NewRecord(fc, "Stelle B"), f3 = NewRecord(fc, "Stelle C")
        Dim p = NewRecord(Host("Personal"), "Person R")
        Dim r1 = Relate("Personal_FunktionStelle", p, f1), r2 = Relate("Personal_FunktionStelle", p, f2), r3 = Relate("Personal_FunktionStelle", p, f3)
        Call New _DataClass.DataClass().Update_Temporaer_Berechtigung("befristet", "", "", "", New Date(2030, 1, 1), r1, 0, p, 1)
        Dim ctl = Host("Personal", p)
        Dim grid = ctl.Beziehungen1.C1Beziehungen
        Dim opened As New List(Of String)
        AddHandler ctl.Beziehungen_DoubleClicked, Sub(k, t, n) opened.Add(k & " " & t & " " & n)
        RowOf(grid, r1)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {EventArgs.Empty})
        Assert.Equal({f1 & " Funktionstelle False"}, opened)

        Answer(Of frmBeziehungEdit)(Sub(d)
                                        opened.Add(d.TextBox1.Text & " " & d.cbboxKontaktFB.Text)
                                        d.txtBemerkung.Text = "bearbeitet"
                                        d.TextBox1.Text = "verlängert"
                                        d.btnOK.PerformClick()
                                    End Sub)
        RowOf(grid, r1)
        ctl.Beziehungen1.BearbeitenToolStripMenuItem.PerformClick()
        Assert.Equal("befristet Person R", opened(1))
        Assert.Equal("bearbeitet", Query("SELECT Beschreibung FROM Personal_FunktionStelle WHERE Keyvalue = @p0", r1).Rows(0)(0))
        Assert.Equal("verlängert", Query("SELECT Beschreibung FROM Temporaer_Berechtigung WHERE Beziehungnr = @p0", r1).Rows(0)(0))
        ' A temporary permission with nothing but its relation stored opens with empty fields.
        Query("INSERT INTO Temporaer_Berechtigung (Keyvalue, Beziehungnr, Art) SELECT COALESCE(MAX(Keyvalue), 0) + 1, @p0, 0 FROM Temporaer_Berechtigung", r2)
        Answer(Of frmBeziehungEdit)(Sub(d)
                                        opened.Add("[" & d.TextBox1.Text & d.TextBox3.Text & "]")
                                        d.btnCancel.PerformClick()
                                    End Sub)
        RowOf(grid, r2)
        ctl.Beziehungen1.BearbeitenToolStripMenuItem.PerformClick()
        Assert.Equal("[]", opened(2))

        Dim texts As New List(Of String)
        AnswerMsg("btnYes", texts)
        RowOf(grid, r1)
        ctl.Beziehungen1.LoeschenToolStripMenuItem.PerformClick()
        AnswerMsg("btnYes", texts)
        grid.SelectedRows.Clear()
        grid.SelectedRows.Add(0)
        grid.SelectedRows.Add(1)
        Dim view = CType(grid.Controls(0), DataGridView)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(view, {New MouseEventArgs(MouseButtons.Right, 1, 80, view.GetRowDisplayRectangle(1, False).Y + 5, 0)})
        ctl.Beziehungen1.LoeschenToolStripMenuItem.PerformClick()
        Assert.Equal({"Soll der Eintrag gelöscht werden?", "Sollen die markierten Beziehungen gelöscht werden?"}, texts)
        Assert.Equal(0, Query("SELECT Keyvalue FROM Personal_FunktionStelle WHERE ObjektNr1 = @p0", p).Rows.Count)
    End Sub

    <Fact>
    Public Sub Add_New_Beziehung_stores_the_relation_and_its_temporary_permission_and_Abbruch_nothing()
        Dim b = NewRecord(Host("Berechtigung"), "Recht T")
        Dim ctl = Host("Personal")
        Dim p = NewRecord(ctl, "Person T")
        Dim seen As String = ""
        Answer(Of frmNeueBeziehung)(Sub(d)
                                        seen = d.cbbeziehungstyp.Text & " " & d.cbTemporaer.Visible
                                        d.txtBemerkung.Text = "neu"
                                        d.txtSeqeunz.Value = 3
                                        d.cbTemporaer.Checked = True
                                        d.TextBox1.Text = "temporär"
                                        d.cbboxKontaktFB.SelectedValue = p
                                        d.cbboxKontaktSD.SelectedValue = 2
                                        d.btnOK.PerformClick()
                                    End Sub)
        ctl.Add_New_Beziehung(b, _DataClass.DataClass.Struktur_Selectiontype.Projekt, "Recht T", "_DataClass.db.Personal_Berechtigung", True)
        Assert.Equal("Zugehörig True", seen)
        Dim rel = Query("SELECT Keyvalue, ObjektNr1, Beschreibung, Sequenz, Beziehungstypnr FROM Personal_Berechtigung WHERE ObjektNr2 = @p0", b)
        Assert.Equal({p.ToString, "neu", "3", "1"}, rel.Rows(0).ItemArray.Skip(1).Select(Function(v) v.ToString))
        Assert.Equal({"temporär", "1", p.ToString, "2"}, Query("SELECT Beschreibung, Art, KontaktID, KontaktIDSD FROM Temporaer_Berechtigung WHERE Beziehungnr = @p0", rel.Rows(0)(0)).Rows(0).ItemArray.Select(Function(v) v.ToString))
        Assert.Equal(1, CType(ctl.Beziehungen1.C1Beziehungen.DataSource, DataTable).Rows.Count)

        Answer(Of frmNeueBeziehung)(Sub(d) d.btnCancel.PerformClick())
        ctl.Add_New_Beziehung(b, _DataClass.DataClass.Struktur_Selectiontype.Projekt, "Recht T", "_DataClass.db.Personal_Berechtigung", True)
        Assert.Equal(1, Query("SELECT Keyvalue FROM Personal_Berechtigung WHERE ObjektNr2 = @p0", b).Rows.Count)
    End Sub

    <Fact>
    Public Sub A_temporary_permission_belongs_to_one_relation_of_all_kinds()
        Query("DELETE FROM Personal_FunktionStelle; DELETE FROM Personal_Berechtigung; DELETE FROM Temporaer_Berechtigung")
        Dim f = NewRecord(Host("Funktionstelle"), "Stelle Z"), b = NewRecord(Host("Berechtigung"), "Recht Z")
        Dim ctl = Host("Personal")
        NewRecord(ctl, "Person Z")
        Answer(Of frmNeueBeziehung)(Sub(d) d.btnOK.PerformClick())
        ctl.Add_New_Beziehung(b, _DataClass.DataClass.Struktur_Selectiontype.Projekt, "Recht Z", "_DataClass.db.Personal_Berechtigung", True)
        Answer(Of frmNeueBeziehung)(Sub(d)
                                        d.cbTemporaer.Checked = True
                                        d.TextBox1.Text = "befristet"
                                        d.btnOK.PerformClick()
                                    End Sub)
        ctl.Add_New_Beziehung(f, _DataClass.DataClass.Struktur_Selectiontype.Funktionen, "Stelle Z", "_DataClass.db.Personal_FunktionStelle", True)
        Dim sql = "SELECT Keyvalue FROM Personal_FunktionStelle WHERE ObjektNr2 = @p0"
        Dim rf = CInt(Query(sql, f).Rows(0)(0))
        Dim rb = CInt(Query("SELECT Keyvalue FROM Personal_Berechtigung WHERE ObjektNr2 = @p0", b).Rows(0)(0))
        Assert.NotEqual(rf, rb)
        Assert.Equal(1, New _DataClass.DataClass().Get_Temporaer_Berechtigung(rf).Rows.Count)
        Assert.Equal(0, New _DataClass.DataClass().Get_Temporaer_Berechtigung(rb).Rows.Count)
        ' The newest relation, deleted in the relations list, leaves its temporary permission behind.
        AnswerMsg("btnYes", New List(Of String))
        RowOf(ctl.Beziehungen1.C1Beziehungen, rf)
        ctl.Beziehungen1.LoeschenToolStripMenuItem.PerformClick()
        Assert.Equal(0, Query(sql, f).Rows.Count)
        Answer(Of frmNeueBeziehung)(Sub(d) d.btnOK.PerformClick())
        ctl.Add_New_Beziehung(f, _DataClass.DataClass.Struktur_Selectiontype.Funktionen, "Stelle Z", "_DataClass.db.Personal_FunktionStelle", True)
        Dim rn = CInt(Query(sql, f).Rows(0)(0))
        Assert.NotEqual(rf, rn)
        Assert.Equal(0, New _DataClass.DataClass().Get_Temporaer_Berechtigung(rn).Rows.Count)
    End Sub

    <Fact>
    Public Sub Update_Beziehung_copies_or_moves_the_selected_relations()
        Dim pl = NewRecord(Host("Plattform"), "Plattform U")
        Dim pc = Host("Personal")
        Dim p1 = NewRecord(pc, "Person U1"), p2 = NewRecord(pc, "Person U2")
        Dim r = Relate("Personal_Plattform", p1, pl)
        Dim ctl = Host("Personal", p1)
        Dim grid = ctl.Beziehungen1.C1Beziehungen
        RowOf(grid, r)
        ctl.Update_Beziehung(p2, 2, grid, 0)
        Dim sql = "SELECT ObjektNr1 FROM Personal_Plattform WHERE ObjektNr2 = @p0 ORDER BY Keyvalue"
        Assert.Equal({p1, p2}, Query(sql, pl).Rows.Cast(Of DataRow).Select(Function(x) CInt(x(0))))
        RowOf(grid, r)
        ctl.Update_Beziehung(p2, 2, grid, 1)
        Assert.Equal({p2, p2}, Query(sql, pl).Rows.Cast(Of DataRow).Select(Function(x) CInt(x(0))))
        Assert.Equal(0, CType(grid.DataSource, DataTable).Rows.Count)
    End Sub

    <Fact>
    Public Sub Sync_Beziehungen_pushes_the_roots_values_down_the_selected_subtrees()
        Dim ctl = Host("Plattform")
        Dim root = NewRecord(ctl, "Wurzel"), child = NewRecord(ctl, "Kind"), grand = NewRecord(ctl, "Enkel")
        Query("UPDATE Plattform SET VerwaltungMit = 1, VerwaltungDurch = 2, Dateneigentuemer = @p1 WHERE Keyvalue = @p0", root, grand)
        Dim tree As New DevComponents.AdvTree.AdvTree
        Dim node As New DevComponents.AdvTree.Node With {.Tag = child}
        node.Nodes.Add(New DevComponents.AdvTree.Node With {.Tag = grand})
        tree.Nodes.Add(node)
        tree.SelectedNodes.Add(node)
        ctl.Sync_Beziehungen(root, "Plattform", tree)
        Dim rows = Query("SELECT VerwaltungMit, VerwaltungDurch, Dateneigentuemer FROM Plattform WHERE Keyvalue IN (@p0, @p1)", child, grand).Rows
        Assert.Equal(2, rows.Count)
        For Each row As DataRow In rows
            Assert.Equal({1, 2, grand}, row.ItemArray.Select(Function(v) CInt(v)))
        Next
    End Sub

    <Fact>
    Public Sub Report_shows_the_standard_report_for_the_parameter_field()
        Dim f = NewRecord(Host("Funktionstelle"), "Stelle Bericht")
        Dim pc = Host("Personal")
        Dim p = NewRecord(pc, "P-Bericht")
        Relate("Personal_FunktionStelle", p, f)
        Dim ctl = Host("Personal", p)
        ctl.tsbtnReport.PerformClick()
        Dim rep = Application.OpenForms.Cast(Of Form).Single(Function(x) x.Text = "Personal mit Funktionsstellen")
        Dim rows = CType(rep.Controls.OfType(Of DataGridView).Single.DataSource, DataTable).Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal({"P-Bericht", "Stelle Bericht"}, {rows(0)("TGNummer"), rows(0)("Funktionsstelle")})
    End Sub

    <Fact>
    Public Sub Copy_buttons_put_function_position_or_UserID_and_the_key_on_the_clipboard()
        Dim ctl = Host("Funktionstelle")
        Dim key = NewRecord(ctl, "Stelle K")
        ctl.txtFunktionsstelle.Text = "F-12"
        ctl.tsbtncopy1.PerformClick()
        Assert.Equal("F-12", Clipboard.GetText())
        ctl.tsbtnCopy2.PerformClick()
        Assert.Equal("F-12 Stelle K", Clipboard.GetText())
        ctl.KopierenToolStripMenuItem.PerformClick()
        Assert.Equal(key.ToString, Clipboard.GetText())
        ctl = Host("Personal")
        NewRecord(ctl, "U-77")
        ctl.txtName.Text = "Muster"
        ctl.tsbtnCopy2.PerformClick()
        Assert.Equal("U-77 Muster", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub Security_objects_are_recorded_with_a_picture_and_rights_hide_disable_and_lock()
        Dim ctl = Host("Personal")
        Dim sec As New Utils.MySecurity
        sec.List_Form_Controls(ctl)
        sec.Print_Screen(ctl)
        Dim names = Query("SELECT Controlname FROM SecurityObjekt WHERE Formname = 'AllgMainObjekte'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
        Assert.Contains("TSBtnSave", names)
        Assert.Contains("txtBezeichnung", names)
        Assert.True(New FileInfo(Path.Combine(TempDir, "AllgMainObjekte.png")).Length > 0)

        Query("INSERT INTO SecurityRecht VALUES (7, 'AllgMainObjekte', 'txtBeschreibung', 0); INSERT INTO SecurityRecht VALUES (7, 'AllgMainObjekte', 'tsbtnCopy2', 1); INSERT INTO SecurityRecht VALUES (7, 'Datenobjekt', 'Personal', 2)")
        Assert.True(ctl.txtBeschreibung.Visible)
        ctl.Mitarbeiternr = 7
        ctl.Refresh_Details()
        Assert.False(ctl.txtBeschreibung.Visible)
        Assert.False(ctl.tsbtnCopy2.Enabled)
        Assert.False(ctl.TSBtnSave.Enabled)
        Assert.True(Host("Funktionstelle").TSBtnSave.Enabled)
    End Sub
End Class
