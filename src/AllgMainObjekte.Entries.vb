' Handles the entry-level actions of a user control for one main object: deleting relationship
' records from a grid, singly or in bulk, creating a new sibling record, saving with a
' required-field check, and creating a new relationship through a dialog. The methods share the
' control's DBObject, KeyValue, Type, TargetDBObject and Change_Keys state. Every path that
' changes data ends the same way: it refreshes the relationship list with Refresh_Beziehungen and
' raises evh events so that other views reload.
Imports System.Windows.Forms.BindingNavigator
Imports _DataClass.Globals
Imports C1.Win.C1TrueDBGrid
Imports DevComponents.DotNetBar
Imports System.Drawing
Imports _DataClass
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class AllgMainObjekte
    Inherits System.Windows.Forms.UserControl

#Region "Deklarationen"

#End Region

#Region "Events"

    Private Sub Beziehungen1_CausesValidationChanged(sender As Object, e As EventArgs) Handles Beziehungen1.CausesValidationChanged

    End Sub
    ''' <summary>
    ''' Deletes every selected relationship row in the grid after a single yes/no confirmation. A
    ''' row is deleted only when Check_Beziehung allows the pairing of this control's type with the
    ''' row's "Typ".
    ''' </summary>
    Private Sub Beziehungen1_Delete_Entries(ByVal grid As C1TrueDBGrid) Handles Beziehungen1.Delete_Entries


        If Mymsg.Show_MessageYesNo(5) = MsgBoxResult.Yes Then
            Dim Objekttyp_von, Objekttyp_nach As Integer
            Dim Datenquelle As New DataTable
            ' Each pass creates a fresh TargetDBObject instance, loads it by the row's "id",
            ' deletes it and disposes it, so no object is reused across rows.
            For i As Integer = 0 To grid.SelectedRows.Count - 1
                'Quelle
                Objekttyp_von = Datenklasse.Get_Selectiontype(Type)
                'Ziel
                Objekttyp_nach = Datenklasse.Get_Selectiontype(grid.Columns("Typ").CellValue(grid.SelectedRows(i)))

                ' The target type is passed before the source type, and Change_Keys tells
                ' Check_Beziehung which direction the keys run.
                If Check_Beziehung(TargetDBObject, Objekttyp_nach, Objekttyp_von, Change_Keys) Then
                    Dim DBOBJECT_temp As New Object
                    Datenklasse.CreateNew(TargetDBObject, DBOBJECT_temp)
                    DBOBJECT_temp.get_data(grid.Columns("id").CellValue(grid.SelectedRows(i)))
                    DBOBJECT_temp.delete_data()
                    DBOBJECT_temp.dispose()

                End If
            Next
            ' Runs once after the loop, and the saved events fire even if every row was refused by
            ' Check_Beziehung.
            Refresh_Beziehungen(0)
            evh.Fire_MainObject_Saved(KeyValue, DBObject.iparentid.value)
            evh.Fire_Object_saved(KeyValue, DBObject.iparentid.value, Me.ParentForm)
        End If
    End Sub

    ''' <summary>
    ''' Single-row version of the bulk delete, called with the entry's key and type name rather than
    ''' grid rows.
    ''' </summary>
    Private Sub Beziehungen1_Delete_Entry(entryKeyvalue As Int32, typ As String) Handles Beziehungen1.Delete_Entry
        If Mymsg.Show_MessageYesNo(4) = MsgBoxResult.Yes Then
            Dim Objekttyp_von, Objekttyp_nach As Integer
            'Quelle
            Objekttyp_von = Datenklasse.Get_Selectiontype(Type)
            'Ziel
            Objekttyp_nach = Datenklasse.Get_Selectiontype(typ)
            If Check_Beziehung(TargetDBObject, Objekttyp_nach, Objekttyp_von, Change_Keys) Then


                Dim DBOBJECT_temp As New Object
                Datenklasse.CreateNew(TargetDBObject, DBOBJECT_temp)
                DBOBJECT_temp.get_data(entryKeyvalue)
                DBOBJECT_temp.delete_data()
                DBOBJECT_temp.dispose()
                Refresh_Beziehungen(DBOBJECT_temp.Get_KeyValue())
                evh.Fire_MainObject_Saved(KeyValue, DBObject.iparentid.value)
                evh.Fire_Object_saved(KeyValue, DBObject.iparentid.value, Me.ParentForm)

                ' Clears the changed flag so that removing a relationship does not count as an
                ' unsaved edit of the main record.
                FormDataChanged = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' löst einen neuen Eintrag aus in das Objekt gleicher Ebene
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TSBtnAddNew_Click(sender As Object, e As System.EventArgs) Handles TSBtnAddNew.Click

        ' Unsaved edits are offered for saving before the current record is replaced. Answering no
        ' discards them.
        If isDirty = True Then

            If Mymsg.Show_MessageYesNo(3) = vbYes Then
                Call Save_Data(True)
            End If
        End If
        Dim pid As Integer = DBObject.iparentid.value

        ' The current record's parent id becomes the parent id of the new entry, and the current
        ' sequence value is carried over.
        Add_New(pid, txtSequenz.Value)
        Try
            Dim dwerte As DataTable
            ' Only these three types take their owner and administration combos from the parent.
            ' Row 0 columns 2, 1 and 0 go to data owner, managed-by and managed-with. An empty
            ' table or a missing value throws, and the empty Catch leaves the combos as they are.
            If Type = "Berechtigung" Or Type = "Plattform" Or Type = "Server" Then
                dwerte = Get_Parentvalues()
                cbboxDateneigentuemer.SelectedValue = dwerte.Rows(0)(2)
                cbboxVerwaltungDurch.SelectedValue = dwerte.Rows(0)(1)
                cbboxVerwaltungMit.SelectedValue = dwerte.Rows(0)(0)
            End If
        Catch
        End Try
        evh.Fire_Update_Treesearch(Me.ParentForm)


    End Sub
    ''' <summary>
    ''' Creates and saves the new record at once under the given parent, so it already has a key
    ''' before the user types anything. It then clears the form fields for input.
    ''' </summary>
    Private Sub Add_New(parentid As Integer, sequenz As Integer)

        KeyValue = DBObject.add_new()
        DBObject.iparentid = New SqlTypes.SqlInt32(parentid)
        ' Saving before any field is filled means the record exists in the store with only its
        ' parent id set.
        DBObject.save_data()
        txtBezeichnung.Text = ""
        txtBeschreibung.Text = ""
        txtName.Text = ""
        txtTGNummer.Text = ""
        txtFunktionsnummer.Text = ""
        txtFunktionsstelle.Text = ""
        txtVerantwQUAVARELMa.Text = ""
        txtnaechstePruefung.Text = ""

        txtSequenz.Value = sequenz
        txtBezeichnung.Focus()
        ' Resetting the staff combo may fail when 0 is not in its list, and that error is ignored.
        Try
            cbboxVerantwTKBMA.SelectedValue = 0
            cbboxVerantwTKBMA.text = ""

        Catch ex As Exception

        End Try
        Try


            Dim dwerte As DataTable
            If Type = "Berechtigung" Or Type = "Plattform" Or Type = "Server" Then
                dwerte = Get_Parentvalues()
                cbboxDateneigentuemer.SelectedValue = dwerte.Rows(0)(2)
                cbboxVerwaltungDurch.SelectedValue = dwerte.Rows(0)(1)
                cbboxVerwaltungMit.SelectedValue = dwerte.Rows(0)(0)
            End If

        Catch
        End Try
        ' OnAddNew is True only while the created event is being raised, then NewEntry marks the
        ' form as holding a fresh record.
        OnAddNew = True
        evh.Fire_MainObject_Created(KeyValue, DBObject.iparentid.value, Me.ParentForm)
        NewEntry = True
        OnAddNew = False
    End Sub
    ''' <summary>
    ''' Public entry point for adding a record under another parent. It reuses the current sequence
    ''' value and returns no value.
    ''' </summary>
    Function Add_Entry(parentid As Integer)
        Add_New(parentid, txtSequenz.Value)
    End Function
    Private Sub TSBtnSave_Click(sender As System.Object, e As EventArgs) Handles TSBtnSave.Click

        ' Saving is skipped entirely when the required-field check refuses, and the tree search is
        ' then not refreshed either.
        If Check_Zwingende_Felder() Then
            Call Save_Data(True)

            evh.Fire_Update_Treesearch(Me.ParentForm)
        End If


    End Sub
    ''' <summary>
    ''' Applies only to Personal records and passes at once when nothing is dirty. If no responsible
    ''' staff member is chosen, each ';'-separated marker in tag_externe_ma is searched
    ''' case-insensitively in Bezeichnung and TGNummer. For example, markers "ext;fremd" and
    ''' TGNummer "EXT-01" match, so saving is refused and focus moves to txtVerantwQUAVARELMa. An
    ''' empty marker, as from a trailing ';', matches every text.
    ''' </summary>
    Function Check_Zwingende_Felder() As Boolean
        If Datenklasse.Get_Selectiontype(Type) = _DataClass.DataClass.Struktur_Selectiontype.Personal Then
            If isDirty = False Then Return True
            Dim arr As String()
            arr = tag_externe_ma.Split(";")
            If Trim(cbboxVerantwTKBMA.Text = "") Then
                For i As Integer = 0 To arr.Length - 1
                    If UCase(txtBezeichnung.Text).IndexOf(UCase(arr(i))) > -1 _
                    Or UCase(txtTGNummer.Text).IndexOf(UCase(arr(i))) > -1 Then
                        Mymsg.show_standardmessage(7, vbCritical)
                        txtVerantwQUAVARELMa.Select()
                        Return False
                    End If
                Next

            End If

        End If
        ' Every type other than Personal passes without any check.
        Return True
    End Function

#End Region

#Region "Funktionen"
    ''' <summary>
    ''' Asks for link attributes in frmNeueBeziehung, then writes one new record of the class named
    ''' by DBObjektname that joins Sourceid and this record.
    ''' </summary>
    Public Function Add_New_Beziehung(Sourceid As String, Sourcetype As DataClass.Struktur_Selectiontype, Bezeichnung As String, DBObjektname As String, Change_Keys As Boolean, Optional Sequenznr As Integer = 0, Optional get_dataobject As Boolean = False)
        Dim frm As New frmNeueBeziehung

        frm.txtObjekt1.Text = Bezeichnung
        frm.txtObjekt2.Text = txtBezeichnung.Text

        frm.txtSeqeunz.Value = Sequenznr
        frm.txtBemerkung.Text = ""
        frm.cbTemporaer.Visible = False
        ' The temporary-link option is shown only for the three Personal link classes, which are
        ' also the only ones later handled as temporary.
        If DBObjektname = "_DataClass.db.Personal_FunktionStelle" Then frm.cbTemporaer.Visible = True
        If DBObjektname = "_DataClass.db.Personal_Berechtigung" Then frm.cbTemporaer.Visible = True
        If DBObjektname = "_DataClass.db.Personal_Plattform" Then frm.cbTemporaer.Visible = True
        frm.ShowDialog()
        ' Only Abort stops here. Any other dialog result goes on to create the link.
        If frm.DialogResult = DialogResult.Abort Then
            frm.Dispose()
            Exit Function
        End If
        'SourceID abrufen
        If get_dataobject = True Then
            ' Reloads DBObject from the current Type and KeyValue, so the key used below comes
            ' from a freshly loaded record.
            Datenklasse.CreateNew("_DataClass.db." + Type, DBObject)
            DBObject.get_data(KeyValue)
        End If


        Dim tempID As Integer

        Dim Customobject As New Object
        Datenklasse.CreateNew(DBObjektname, Customobject)
        'zur neuen ID die informationen:

        tempID = Customobject.add_new()


        ' Change_Keys sets the direction of the link. For example, with this record's key 10 and
        ' Sourceid "25", True stores ObjektNr1 = 10 and ObjektNr2 = 25, and False stores ObjektNr1
        ' = 25 and ObjektNr2 = 10.
        If Change_Keys Then
            Customobject.set_ObjektNr1(DBObject.get_keyvalue)
            Customobject.set_ObjektNr2(Sourceid)
        Else

            Customobject.set_ObjektNr1(Sourceid)
            Customobject.set_ObjektNr2(DBObject.get_keyvalue)
        End If
        'Zeiger attribute auslesen
        Customobject.sbeschreibung = New SqlTypes.SqlString(frm.txtBemerkung.Text)
        ' The dialog's sequence and relationship-type values are converted to SqlInt32 so the data
        ' object can store them.
        Customobject.isequenz = New SqlTypes.SqlInt32(Convert.ToInt32(frm.txtSeqeunz.Value))
        Customobject.ibeziehungstypnr = New SqlTypes.SqlInt32(frm.cbbeziehungstyp.SelectedValue)

        'Datensatz speichern

        Customobject.save_data()
        Customobject.dispose()

        ' The temporary data is written against tempID, the key that add_new returned. The kind
        ' code passed is 0 for function posts, 1 for permissions and 2 for platforms.
        If frm.cbTemporaer.Checked = True Then
            If DBObjektname = "_DataClass.db.Personal_FunktionStelle" Then Datenklasse.Update_Temporaer_Berechtigung(frm.TextBox1.Text, frm.TextBox2.Text, frm.TextBox3.Text, frm.TextBox4.Text, frm.DateTimePicker1.Value, tempID, 0, frm.cbboxKontaktFB.SelectedValue, frm.cbboxKontaktSD.SelectedValue)
            If DBObjektname = "_DataClass.db.Personal_Berechtigung" Then Datenklasse.Update_Temporaer_Berechtigung(frm.TextBox1.Text, frm.TextBox2.Text, frm.TextBox3.Text, frm.TextBox4.Text, frm.DateTimePicker1.Value, tempID, 1, frm.cbboxKontaktFB.SelectedValue, frm.cbboxKontaktSD.SelectedValue)
            If DBObjektname = "_DataClass.db.Personal_Plattform" Then Datenklasse.Update_Temporaer_Berechtigung(frm.TextBox1.Text, frm.TextBox2.Text, frm.TextBox3.Text, frm.TextBox4.Text, frm.DateTimePicker1.Value, tempID, 2, frm.cbboxKontaktFB.SelectedValue, frm.cbboxKontaktSD.SelectedValue)

        End If
        frm.Dispose()

        ' Refreshes the list using the new link's key, then raises the same saved events as the
        ' delete paths.
        Refresh_Beziehungen(Customobject.Get_KeyValue)
            evh.Fire_MainObject_Saved(KeyValue, DBObject.iparentid.value)
            evh.Fire_Object_saved(KeyValue, DBObject.iparentid.value, Me.ParentForm)


    End Function

#End Region

End Class
