' Writes the control's field values back to DBObject, deletes the shown object, and edits a single
' relationship record in a dialog. Save_Data copies the common fields, then per selection type
' copies more fields or pushes changed management and owner assignments, then saves and raises
' saved events. The Save_Verwaltung_* and Save_Dateneigentuemer fields hold the last written combo
' values, so only changes reach DBObject. Deletion has two steps: the toolbar button asks for
' confirmation and raises Fire_Object_Delete, while the public Delete_Entry loads the record,
' deletes it and raises the deleted events.
Imports _Generic_Event_Handler
Imports System.Data.SqlClient
Imports _MyBeziehungen.Globals
Imports _DataClass
Imports System.Windows.Forms

Partial Public Class AllgMainObjekte
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns True whenever it reaches the end. Any exception from DBObject.save_data propagates
    ''' to the caller instead.
    ''' </summary>
    Public Function Save_Data(Optional refresh As Boolean = True) As Boolean
        DBObject.sbezeichnung = New SqlTypes.SqlString(txtBezeichnung.Text)
        DBObject.sbeschreibung = New SqlTypes.SqlString(txtBeschreibung.Text)
        DBObject.isequenz = New SqlTypes.SqlInt32(Convert.ToInt32(txtSequenz.Value))

        ' Selection types not listed below save only the three common fields set above.
        Select Case Datenklasse.Get_Selectiontype(Me.Type)

            Case DataClass.Struktur_Selectiontype.Projekt, DataClass.Struktur_Selectiontype.Gewerk
                'Speichern der Verwaltung
                If Save_Verwaltung_mit <> cbboxVerwaltungMit.SelectedValue Then
                    DBObject.set_verwaltung_mit(cbboxVerwaltungMit.SelectedValue, Save_Verwaltung_mit)
                    Save_Verwaltung_mit = cbboxVerwaltungMit.SelectedValue
                End If

                If Save_Verwaltung_Durch <> cbboxVerwaltungDurch.SelectedValue Then
                    DBObject.set_verwaltung_durch(cbboxVerwaltungDurch.SelectedValue, Save_Verwaltung_Durch)
                    Save_Verwaltung_Durch = cbboxVerwaltungDurch.SelectedValue
                End If
                If Save_Dateneigentuemer <> cbboxDateneigentuemer.SelectedValue Then
                    DBObject.set_Dateneigentuemer(cbboxDateneigentuemer.SelectedValue, Save_Dateneigentuemer)
                    Save_Dateneigentuemer = cbboxDateneigentuemer.SelectedValue
                End If

                ' The checkbox is stored as an integer: 1 when checked, 0 otherwise.
                If cbCID.Checked = True Then
                    DBObject.icid = New SqlTypes.SqlInt32(1)
                Else
                    DBObject.icid = New SqlTypes.SqlInt32(0)
                End If

            Case DataClass.Struktur_Selectiontype.Standort
                DBObject.sfunktionsnummer = New SqlTypes.SqlString(txtFunktionsnummer.Text)
                DBObject.sfunktionsstelle = New SqlTypes.SqlString(txtFunktionsstelle.Text)

            Case DataClass.Struktur_Selectiontype.Organisation
                DBObject.sname = New SqlTypes.SqlString(txtName.Text)
                DBObject.stgnummer = New SqlTypes.SqlString(txtTGNummer.Text)
                DBObject.sVerantwTKBMA = New SqlTypes.SqlString(txtVerantwQUAVARELMa.Text)
                DBObject.sNextControlDate = New SqlTypes.SqlString(txtnaechstePruefung.Text)
                DBObject.sEMail = New SqlTypes.SqlString(txtMail.Text)
                DBObject.sHauptnutzer = New SqlTypes.SqlString(txtHauptnutzer.Text)
                ' A combo selection of 0 stores an empty string. Any other value is stored as its
                ' text, replacing the text box value assigned above; the same holds for
                ' Hauptnutzer below.
                If cbboxVerantwTKBMA.SelectedValue = 0 Then
                    DBObject.sVerantwTKBMA = New SqlTypes.SqlString("")
                Else
                    DBObject.sVerantwTKBMA = New SqlTypes.SqlString(cbboxVerantwTKBMA.SelectedValue)
                End If
                If cbboxHauptnutzer.SelectedValue = 0 Then
                    DBObject.sHauptnutzer = New SqlTypes.SqlString("")
                Else
                    DBObject.sHauptnutzer = New SqlTypes.SqlString(cbboxHauptnutzer.SelectedValue)
                End If
            ' Same handling as the Projekt and Gewerk branch: changed assignments are pushed one
            ' by one, then the CID flag is set.
            Case DataClass.Struktur_Selectiontype.Kontakt, DataClass.Struktur_Selectiontype.Dienstleister
                'Speichern der Verwaltung
                If Save_Verwaltung_mit <> cbboxVerwaltungMit.SelectedValue Then
                    DBObject.set_verwaltung_mit(cbboxVerwaltungMit.SelectedValue, Save_Verwaltung_mit)
                    Save_Verwaltung_mit = cbboxVerwaltungMit.SelectedValue
                End If

                If Save_Verwaltung_Durch <> cbboxVerwaltungDurch.SelectedValue Then
                    DBObject.set_verwaltung_durch(cbboxVerwaltungDurch.SelectedValue, Save_Verwaltung_Durch)
                    Save_Verwaltung_Durch = cbboxVerwaltungDurch.SelectedValue
                End If

                If Save_Dateneigentuemer <> cbboxDateneigentuemer.SelectedValue Then
                    DBObject.set_Dateneigentuemer(cbboxDateneigentuemer.SelectedValue, Save_Dateneigentuemer)
                    Save_Dateneigentuemer = cbboxDateneigentuemer.SelectedValue
                End If

                If cbCID.Checked = True Then
                    DBObject.icid = New SqlTypes.SqlInt32(1)
                Else
                    DBObject.icid = New SqlTypes.SqlInt32(0)
                End If
        End Select

        ' NewEntry is cleared before saving and FormDataChanged only after. If save_data throws,
        ' the form stays marked as changed.
        NewEntry = False
        DBObject.save_data()
        FormDataChanged = False
        ' The first event carries DBObject's key; the second carries the control's KeyValue and
        ' its parent form, so listeners can tell which window saved.
        evh.Fire_MainObject_Saved(DBObject.get_keyvalue, DBObject.iparentid.value)
        evh.Fire_Object_saved(Me.KeyValue, DBObject.iparentid.value, Me.ParentForm)
        Return True
    End Function
    ''' <summary>
    ''' Nothing is deleted here. After a Yes answer the parent id is read before the events are
    ''' raised, and the tree search is asked to refresh.
    ''' </summary>
    Private Sub TSBtnDelete_Click(sender As Object, e As EventArgs) Handles TSBtnDelete.Click
        Dim parentid As Integer
        If Mymsg.Show_MessageYesNo(4) = MsgBoxResult.Yes Then
            parentid = DBObject.iparentid.value
            evh.Fire_Object_Delete(Me.KeyValue, parentid, Me.ParentForm)
            evh.Fire_Update_Treesearch(Me.ParentForm)
        End If
    End Sub
    ''' <summary>
    ''' With DoQuestion False it deletes without a prompt. The result tells the caller whether
    ''' delete_data actually ran.
    ''' </summary>
    Private Function Delete_Entry(Keyvalue As Integer, Optional DoQuestion As Boolean = True) As Boolean
        If doQuestion Then
            If Mymsg.Show_MessageYesNo(4) = MsgBoxResult.Yes Then
                DBObject.delete_data()
                Return True
            Else
                Return False
            End If
        Else
            DBObject.delete_data()
            Return True
        End If

    End Function
    ''' <summary>
    ''' get_data is called first so that DBObject refers to the record being deleted before
    ''' delete_data runs in the private overload.
    ''' </summary>
    Public Sub Delete_Entry(keyvalue As Integer, parentid As Integer, Optional parentform As Object = Nothing, Optional DoQuestion As Boolean = True)

        DBObject.get_data(keyvalue)

        ' NewEntry and isDirty are reset only when the delete went ahead. A declined prompt leaves
        ' the control's state unchanged.
        If Delete_Entry(keyvalue, DoQuestion) = True Then
            NewEntry = False
            isDirty = False
            'create Event for Form to close
            evh.Fire_MainObjectDeleted(keyvalue, parentid)
            'create Event that updates the parent process on success
            evh.Fire_Object_Deleted(keyvalue, DBObject.iparentid.value, parentform)
        End If
    End Sub
    ''' <summary>
    ''' Reads the relationship record by key into a dialog and saves the edited values on OK. It
    ''' also shows and updates a linked temporary-permission record when one exists.
    ''' </summary>
    Private Sub Beziehungen1_Edit_Entry(ByVal Keyvalue As Integer, ByVal typ As String) Handles Beziehungen1.Edit_Entry
        Dim origin_type, target_type As Integer
        Dim BeziehungObject As Object
        Dim form As frmBeziehungEdit
        Dim Temporaer_Daten As DataTable
        Dim Temporaer_Data_Exists As Boolean

        origin_type = Datenklasse.Get_Selectiontype(Me.Type)
        target_type = Datenklasse.Get_Selectiontype(typ)

        ' The dialog opens only when Check_Beziehung accepts this target/origin pair of selection
        ' types; otherwise the handler does nothing.
        If Globals.Check_Beziehung(TargetDBObject, target_type, origin_type, Change_Keys) Then
            BeziehungObject = New Object
            Datenklasse.CreateNew(TargetDBObject, BeziehungObject)

            BeziehungObject.get_data(Keyvalue)

            form = New frmBeziehungEdit
            form.txtBemerkung.Text = BeziehungObject.sbeschreibung.value
            form.txtSeqeunz.Value = BeziehungObject.isequenz.value
            form.cbAktiv.Checked = (BeziehungObject.baktiv.value = True)
            form.cbbeziehungstyp.SelectedValue = BeziehungObject.ibeziehungstypnr.value
            'Prüfen ob vorhandene Temporaere Berechtigung mit anzeigen
            Temporaer_Data_Exists = False
            ' Only the first returned row is shown. When a row exists, the panel is sized to 227
            ' to show it; otherwise the panel collapses to 1 and the form shrinks by the same 227.
            Temporaer_Daten = Datenklasse.Get_Temporaer_Berechtigung(Keyvalue)
            If Temporaer_Daten.Rows.Count > 0 Then
                form.Panel2.Height = 227
                Temporaer_Data_Exists = True
                ' ToString turns a DBNull text into an empty string.
                form.TextBox1.Text = Temporaer_Daten.Rows(0)("Beschreibung").ToString
                form.TextBox2.Text = Temporaer_Daten.Rows(0)("Unterlagen").ToString
                form.TextBox3.Text = Temporaer_Daten.Rows(0)("Bearbeiter_Isi").ToString
                form.TextBox4.Text = Temporaer_Daten.Rows(0)("Kontaktperson_FB").ToString
                ' Any exception while reading or assigning the contact id falls back to 0.
                Try
                    form.Kontaktid = Temporaer_Daten.Rows(0)("KontaktID")
                Catch
                    form.Kontaktid = 0
                End Try
                Try
                    form.KontaktidSD = Temporaer_Daten.Rows(0)("KontaktIDSD")
                Catch ex As Exception
                    form.KontaktidSD = 0
                End Try

                ' Without a stored date the picker keeps its own.
                If Not IsDBNull(Temporaer_Daten.Rows(0)("termin")) Then form.DateTimePicker1.Value = Temporaer_Daten.Rows(0)("termin")
            Else
                ' Collapsing the panel and shrinking the form by 227 hides the
                ' temporary-permission fields while keeping the rest of the layout.
                form.Panel2.Height = 1
                form.Height -= 227
            End If
            form.ShowDialog()

            If form.DialogResult = System.Windows.Forms.DialogResult.OK Then
                BeziehungObject.sbeschreibung = New SqlTypes.SqlString(form.txtBemerkung.Text)
                BeziehungObject.isequenz = New SqlTypes.SqlInt32(Convert.ToInt32(form.txtSeqeunz.Value))
                BeziehungObject.baktiv = New SqlTypes.SqlBoolean(form.cbAktiv.Checked)
                BeziehungObject.ibeziehungstypnr = New SqlTypes.SqlInt32(form.cbbeziehungstyp.SelectedValue)
                BeziehungObject.save_data()
                ' The temporary permission is updated only if one was loaded and the relationship
                ' is left active. Contacts come from the dialog's combo boxes, and a fixed 0 is
                ' passed alongside the key.
                If Temporaer_Data_Exists And form.cbAktiv.Checked Then Datenklasse.Update_Temporaer_Berechtigung(form.TextBox1.Text, form.TextBox2.Text, form.TextBox3.Text, form.TextBox4.Text, form.DateTimePicker1.Value, Keyvalue, 0, form.cbboxKontaktFB.SelectedValue, form.cbboxKontaktSD.SelectedValue)
            End If
            form.Dispose()

            BeziehungObject.dispose()

            ' The relationship list is refreshed whether the dialog was confirmed or cancelled.
            Refresh_Beziehungen(BeziehungObject.Get_KeyValue)
        End If

    End Sub


End Class
