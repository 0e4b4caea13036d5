' Jobs 13, 14 and 16: the message texts, frmSetNeueBeziehung and Form1.
Public Class DialogTests

    <Fact>
    Public Sub MyMessage_shows_stored_texts_with_replacements_and_returns_the_answer()
        Host("Personal")
        Dim m As New Utils.MyMessage
        Dim texts As New List(Of String)
        ' Each answer is queued before its dialog opens, because the modal box blocks this thread
        ' until the timer presses a button.
        AnswerMsg("btnOK", texts)
        ' The two values are expected to replace the placeholders of stored text 1 in order.
        m.show_standardmessage_ReplaceText(1, MsgBoxStyle.Information, "A-1", "B-2")
        Dim buttons As String = ""
        ' This answer records the names of the visible buttons before it presses btnno, so the
        ' return value is expected to be No.
        Answer(Of frmMsgBox)(Sub(f)
                                 buttons = String.Join(" ", f.pnlButtons.Controls.Cast(Of Control).Where(Function(b) b.Visible).Select(Function(b) b.Name))
                                 texts.Add(f.txtmsg.Text)
                                 f.btnno.PerformClick()
                             End Sub)
        Assert.Equal(MsgBoxResult.No, m.Show_MessageYesNo(4))
        Assert.Equal({"Der Eintrag A-1 wurde nach B-2 übernommen.", "Soll der Eintrag gelöscht werden?"}, texts)
        Assert.Equal(2, buttons.Split(" "c).Length)
        Assert.Contains("btnYes", buttons)
    End Sub

    <Fact>
    Public Sub SetNeueBeziehung_lists_active_positions_relates_one_and_shows_it()
        Dim fc = Host("Funktionstelle")
        Dim f = NewRecord(fc, "Stelle S"), inactive = NewRecord(fc, "Stelle inaktiv")
        ' The inactive position is switched off directly in the database, so the list must leave
        ' it out.
        Query("UPDATE Funktionstelle SET Aktiv = 0 WHERE Keyvalue = @p0", inactive)
        Dim p = NewRecord(Host("Personal"), "Quelle S")
        Dim frm As New frmSetNeueBeziehung With {.Type = 0, .Mitarbeiternr = 1, .Sourceid = p, .SourceBezeichnung = "Quelle S"}
        Dim shown As New List(Of String)
        AddHandler frm.C1Beziehungen_DoubleClicked, Sub(k, t, n) shown.Add(k & " " & t & " " & n)
        frm.Show()
        Dim dt = CType(frm.C1Daten.DataSource, DataTable)
        Assert.Empty(dt.Select("Keyvalue = " & inactive))
        ' The grid row of position f is made current so the menu command acts on it.
        frm.C1Daten.Bookmark = dt.Rows.IndexOf(dt.Select("Keyvalue = " & f)(0))
        ' The confirmation dialog opens modally from the menu click, so its OK answer has to be
        ' queued first.
        Answer(Of frmNeueBeziehung)(Sub(d) d.btnOK.PerformClick())
        frm.BeziehungErstellenToolStripMenuItem.PerformClick()
        Assert.Equal(1, Query("SELECT Keyvalue FROM Personal_FunktionStelle WHERE ObjektNr1 = @p0 AND ObjektNr2 = @p1", p, f).Rows.Count)
        frm.ObjektAnzeigenToolStripMenuItem.PerformClick()
        ' The event is expected to carry the key, the type name and True.
        Assert.Equal({f & " Funktionstelle True"}, shown)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Form1_opens_with_its_tree_and_combo_box()
        Dim f As New Form1
        f.Show()
        Assert.Equal("Node1", f.AdvTree1.Nodes(0).Text)
        ' Assert.Same checks that the node style is the same ElementStyle1 instance, not just an
        ' equal copy.
        Assert.Same(f.ElementStyle1, f.AdvTree1.NodeStyle)
        Assert.True(f.ComboBoxEx1.Visible)
        f.Close()
    End Sub
End Class
