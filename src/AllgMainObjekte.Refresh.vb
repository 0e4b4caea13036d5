' Loads one database record into the control, shows only the fields that belong to its selection
' type, and then tracks whether the user edits anything. Refresh_Details builds DBObject from the
' Type name and fills the common and type-specific fields. It then refreshes the relations view
' through Refresh_Beziehungen, applies security, and finally hooks change handlers through
' AddChanges, which uses the recursive GetControl to find controls. ChangesMade and
' CheckedListBoxChange set the shared FormDataChanged flag, and Refresh_Details clears that flag
' as its last step, so values it writes itself do not count as edits. Init_Comp runs from the
' constructor, copies connection settings into Globals and loads the object and relation tables
' that Refresh_Details later reads.
Imports System.Security.Principal
Imports System.ComponentModel
Imports _MyBeziehungen
Imports _DataClass
Imports _Generic_Event_Handler
Imports _AllgMainObjekte.dbconst
Imports _AllgMainObjekte.db
Imports C1.Win.C1TrueDBGrid
Imports _AllgMainObjekte.Utils
Imports System.Runtime.InteropServices

Partial Public Class AllgMainObjekte
    Inherits UserControl

    Dim OnAddNew As Boolean = False
    Dim M_NewEntry As Boolean = False
    ''' <summary>
    ''' Replaced in Refresh_Details by an instance created from the Type name. Its members are
    ''' reached by late binding, so a member that does not exist fails only at run time, inside the
    ''' surrounding Try blocks.
    ''' </summary>
    Dim DBObject As Object = New Object
    Dim Mymsg As MyMessage = New MyMessage
    Dim sec As MySecurity = New MySecurity
    Dim Datenklasse As DataClass = New DataClass

    ''' <summary>
    ''' Master-data tables that Refresh_Details fetches and binds as combo box data sources.
    ''' </summary>
    Private Verwaltung_mit As DataTable = New DataTable
    Private Verwaltung_durch As DataTable = New DataTable
    Private Dateneigentuemer As DataTable = New DataTable
    Private VerantwQUAVARELMa As DataTable = New DataTable
    Private Hauptnutzer As DataTable = New DataTable
    Private FormReadonly As Boolean = False
    ''' <summary>
    ''' Set True by the change handlers and reset to False at the end of each Refresh_Details.
    ''' </summary>
    Public FormDataChanged As Boolean = False


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Runs after InitializeComponent because it writes to Beziehungen1, which the designer
        ' code creates.
        Init_Comp()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub
    ''' <summary>
    ''' Attaches ChangesMade to every named control found below the form, at any depth, once: a
    ''' handler from an earlier call is removed before it is attached again.
    ''' </summary>
    Private Sub AddChanges(ByVal Container As Control)
        Dim L As New List(Of Control)
        ' The key "*" keeps Substring(1) = "" and compares it with a zero-length tail of each
        ' name, so every control whose name has at least one character matches.
        GetControl(Me, "*", L, False)
        Dim Ch As New EventHandler(AddressOf ChangesMade)

        For Each ctl As Control In L

            If TypeOf ctl Is TextBox Then
                Dim Cctl As TextBox = ctl
                ' Refresh_Details calls this on every load; removing first keeps each control at
                ' exactly one handler instead of one more per refresh.
                RemoveHandler Cctl.TextChanged, Ch
                AddHandler Cctl.TextChanged, Ch
            End If
            If TypeOf ctl Is MaskedTextBox Then
                Dim Cctl As MaskedTextBox = ctl
                RemoveHandler Cctl.TextChanged, Ch
                AddHandler Cctl.TextChanged, Ch
            End If
            If TypeOf ctl Is ComboBox Then
                Dim Cctl As ComboBox = ctl
                RemoveHandler Cctl.SelectedValueChanged, Ch
                AddHandler Cctl.SelectedValueChanged, Ch
            End If
            If TypeOf ctl Is NumericUpDown Then
                Dim Cctl As NumericUpDown = ctl
                RemoveHandler Cctl.ValueChanged, Ch
                AddHandler Cctl.ValueChanged, Ch
            End If
            If TypeOf ctl Is RichTextBox Then
                Dim Cctl As RichTextBox = ctl
                RemoveHandler Cctl.TextChanged, Ch
                AddHandler Cctl.TextChanged, Ch
            End If
            If TypeOf ctl Is CheckBox Then

                ' A disabled cbCID only displays a value set by code, so it gets no handler at
                ' this point.
                If ctl.Name = "cbCID" And ctl.Enabled = False Then
                Else
                    ' cboxNurAktive is excluded, so toggling it never marks the record as changed.
                    If ctl.Name <> "cboxNurAktive" Then
                        Dim Cctl As CheckBox = ctl
                        RemoveHandler Cctl.CheckedChanged, Ch
                        AddHandler Cctl.CheckedChanged, Ch
                    End If
                End If


            End If
            If TypeOf ctl Is CheckedListBox Then
                Dim Cctl As CheckedListBox = ctl
                ' RemoveHandler with a fresh AddressOf still finds the delegate added earlier,
                ' because Visual Basic compares delegates by target and method.
                RemoveHandler Cctl.ItemCheck, AddressOf CheckedListBoxChange
                AddHandler Cctl.ItemCheck, AddressOf CheckedListBoxChange
            End If


        Next

    End Sub
    Private Sub ChangesMade(sender As Object, e As EventArgs)
        ' The exact runtime type name is compared, so subclasses of CheckBox or MaskedTextBox do
        ' not take the branches below.
        Dim mType As Type = sender.GetType
        If mType.Name = "CheckBox" Then
            Dim Scbx As CheckBox = sender
            ' A handler attached while cbCID was enabled, during an earlier refresh of another
            ' type, stays attached after cbCID is disabled. This check keeps code-driven changes
            ' to cbCID from setting the flag.
            If Scbx.Name = "cbCID" And Scbx.Enabled = False Then
                Exit Sub
            End If
        End If

        FormDataChanged = True
        If mType.Name = "MaskedTextBox" Then
            Dim lMtb As MaskedTextBox = sender
            ' A stored date of 01.01.1900 is shown as the empty mask. Setting Text raises
            ' TextChanged once more, and that second pass leaves the text alone because it no
            ' longer matches.
            If lMtb.Text = "01.01.1900" Then
                lMtb.Text = "  .  .    "
            End If
        End If
    End Sub

    Private Sub CheckedListBoxChange(sender As Object, e As ItemCheckEventArgs)
        FormDataChanged = True
    End Sub

    ''' <summary>
    ''' Searches the whole control tree below BaseControl and appends matches to L, comparing
    ''' case-insensitively. "txt*" matches names starting with txt, "*name" matches names ending
    ''' with name, other keys need equal names, and Nothing matches all. For example, "*name" on
    ''' "txtName" compares "name" with "txtname".Substring(3, 4) = "name" and matches.
    ''' </summary>
    Private Function GetControl(ByVal BaseControl As Control, ByVal Key As String,
     ByRef L As List(Of Control),
    Optional ByVal ReturnAtFirstElement As Boolean = False
    ) As Boolean

        Dim cont As Control
        If L Is Nothing Then
            L = New List(Of Control)
        End If

        Dim ret As Boolean = False
        If Key Is Nothing = False Then
            Key = Key.ToLower
        End If

        Dim Success As Boolean

        If BaseControl.HasChildren Then
            For Each cont In BaseControl.Controls

                Success = False
                If Key Is Nothing = True Then
                    Success = True

                Else
                    ' A name shorter than the key cannot match, but its children are still
                    ' searched below.
                    If cont.Name.Length >= Key.Length Then
                        Key = Key.ToLower
                        If Key.StartsWith("*") Then
                            If Key.Substring(1) = cont.Name.ToLower.Substring(cont.Name.Length - (Key.Length - 1), Key.Length - 1) Then
                                Success = True
                            End If
                        ElseIf Key.EndsWith("*") Then
                            If Key.Substring(0, Key.Length - 1) = cont.Name.ToLower.Substring(0, Key.Length - 1) Then
                                Success = True
                            End If
                        Else
                            If Key = cont.Name.ToLower Then
                                Success = True
                            End If
                        End If
                    End If

                End If

                If Success = True Then
                    L.Add(cont)
                    ' After a match with ReturnAtFirstElement, ret stays True. Children of this
                    ' control and of later siblings are then skipped, although later siblings are
                    ' still tested and added.
                    If ReturnAtFirstElement = True Then
                        ret = True
                    End If

                End If
                If ret = False Then
                    GetControl(cont, Key, L, False)
                End If


            Next
        End If
        ' Returns True whenever L holds any control, including controls the caller had already put
        ' into it.
        If L.Count - 1 > -1 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub Refresh_Details()

        Try
            ' Every field that belongs to one type is reset or hidden first, so nothing from a
            ' previously shown type stays visible.
            lblBeschreibung.Text = "Beschreibung"
            lblBezeichnung.Text = "Bezeichnung"
            lblName.Visible = False

            txtName.Visible = False
            lblTGNummer.Visible = False
            txtTGNummer.Visible = False

            lblFunktionsnummer.Visible = False
            txtFunktionsnummer.Visible = False
            lblFunktionsstelle.Visible = False

            txtFunktionsstelle.Visible = False
            tsbtncopy1.Visible = False
            tsbtncopy1.Visible = False
            lblVerwaltungDurch.Visible = False
            lblVerwaltungMit.Visible = False
            lblDateneigentuemer.Visible = False
            cbboxVerwaltungDurch.Visible = False
            cbboxVerwaltungMit.Visible = False
            cbboxDateneigentuemer.Visible = False
            lblCID.Visible = False
            cbCID.Visible = False
            lblEmail.Visible = False
            txtMail.Visible = False
            lblVerantwTKBMA.Visible = False

            txtVerantwQUAVARELMa.Visible = False
            lblHauptnutzer.Visible = False
            txtHauptnutzer.Visible = False
            lblnaechstepruefung.Visible = False
            txtnaechstePruefung.Visible = False
            dtPickernaechstePruefung.Visible = False
            cbboxVerantwTKBMA.Visible = False
            cbboxHauptnutzer.Visible = False

            Try
                ' If the class cannot be created or the record cannot be loaded, GroupBox2 is
                ' hidden. The later late-bound reads then fail inside their own Try blocks.
                Datenklasse.CreateNew("_DataClass.db." & Type, DBObject)
                DBObject.get_data(KeyValue)
                txtPrimaryKey.Text = KeyValue
                GroupBox2.Visible = True
            Catch ex As Exception
                GroupBox2.Visible = False
            End Try

            Select Case Datenklasse.Get_Selectiontype(Type)
                Case DataClass.Struktur_Selectiontype.Funktionen
                    tsbtncopy1.Visible = True
                    tsbtncopy1.Visible = True
                    lblFunktionsnummer.Visible = True
                    txtFunktionsstelle.Visible = True

                    lblCID.Visible = True
                    cbCID.Visible = True
                    ' For Funktionen, cbCID is display-only; Refresh_Beziehungen later replaces
                    ' this value with the result from the relations view.
                    cbCID.Enabled = False
                    Try
                        cbCID.Checked = (DBObject.iCID.Value = 1)
                    Catch ex As Exception
                        cbCID.Checked = False
                    End Try
                    Try
                        txtFunktionsstelle.Text = DBObject.sFunktionsstelle.Value.ToString
                        txtFunktionsnummer.Text = DBObject.sFunktionsnummer.Value.ToString
                    Catch ex As Exception

                        txtFunktionsnummer.Text = ""
                        txtFunktionsstelle.Text = ""
                    End Try

                Case DataClass.Struktur_Selectiontype.Projekt, DataClass.Struktur_Selectiontype.Gewerk, DataClass.Struktur_Selectiontype.Kontakt
                    lblVerwaltungDurch.Visible = True
                    lblVerwaltungMit.Visible = True
                    lblDateneigentuemer.Visible = True
                    cbboxDateneigentuemer.Visible = True
                    cbboxVerwaltungDurch.Visible = True
                    cbboxVerwaltungMit.Visible = True

                    Verwaltung_durch = Datenklasse.Get_Stammdaten("Verwaltung_durch", "bezeichnung")
                    Verwaltung_mit = Datenklasse.Get_Stammdaten("Verwaltung_mit", "Bezeichnung")
                    Dateneigentuemer = Datenklasse.Get_Stammdaten("Personal", "Bezeichnung")

                    cbboxVerwaltungDurch.DataSource = Verwaltung_durch
                    cbboxVerwaltungDurch.DisplayMember = "Bezeichnung"
                    cbboxVerwaltungDurch.ValueMember = "Keyvalue"

                    cbboxVerwaltungMit.DataSource = Verwaltung_mit
                    cbboxVerwaltungMit.DisplayMember = "Bezeichnung"
                    cbboxVerwaltungMit.ValueMember = "Keyvalue"

                    cbboxDateneigentuemer.DataSource = Dateneigentuemer
                    cbboxDateneigentuemer.DisplayMember = "Bezeichnung"
                    cbboxDateneigentuemer.ValueMember = "Keyvalue"

                    cbCID.Visible = True
                    lblCID.Visible = True
                    cbCID.Enabled = True
                    Try
                        cbCID.Checked = (DBObject.iCID.Value = 1)

                    Catch ex As Exception
                        cbCID.Checked = False
                    End Try
                    ' A negative id has no matching row, so the combo's Text is also cleared to
                    ' show it blank. Dateneigentuemer selects 0 instead of the negative value.
                    Dim i As Integer = DBObject.get_verwaltung_mit

                    If i < 0 Then
                        cbboxVerwaltungMit.SelectedValue = i
                        cbboxVerwaltungMit.Text = ""
                    Else
                        cbboxVerwaltungMit.SelectedValue = i

                    End If
                    ' The ids as loaded are kept in the Save_ fields alongside the combos.
                    Save_Verwaltung_mit = i
                    i = DBObject.get_verwaltung_durch
                    If i < 0 Then
                        cbboxVerwaltungDurch.SelectedValue = i
                        cbboxVerwaltungDurch.Text = ""
                    Else
                        cbboxVerwaltungDurch.SelectedValue = i
                    End If
                    Save_Verwaltung_Durch = i
                    i = DBObject.Get_Dateneigentuemer

                    If i < 0 Then
                        cbboxDateneigentuemer.SelectedValue = 0
                        cbboxDateneigentuemer.Text = ""
                    Else
                        cbboxDateneigentuemer.SelectedValue = i
                    End If
                    Save_Dateneigentuemer = i


                Case DataClass.Struktur_Selectiontype.Personal
                    ' Two separate tables are loaded because binding both combo boxes to one
                    ' DataTable would give them one shared position, and choosing in one would
                    ' move the other.
                    VerantwQUAVARELMa = Datenklasse.Get_Stammdaten("Personal", "Bezeichnung")
                    Hauptnutzer = Datenklasse.Get_Stammdaten("Personal", "Bezeichnung")
                    lblEmail.Visible = True
                    txtMail.Visible = True
                    tsbtncopy1.Visible = True
                    tsbtncopy1.Visible = True
                    lblName.Visible = True
                    txtName.Visible = True
                    lblTGNummer.Visible = True
                    txtTGNummer.Visible = True
                    txtName.Text = DBObject.sname.Value
                    txtTGNummer.Text = DBObject.stgnummer.value
                    lblVerantwTKBMA.Visible = True

                    lblHauptnutzer.Visible = True
                    cbboxVerantwTKBMA.Visible = True
                    cbboxHauptnutzer.Visible = True
                    lblnaechstepruefung.Visible = True
                    txtnaechstePruefung.Visible = True
                    dtPickernaechstePruefung.Visible = True
                    txtnaechstePruefung.Text = DBObject.snextcontroldate.ToString
                    txtMail.Text = DBObject.semail.ToString
                    txtVerantwQUAVARELMa.Text = DBObject.sverantwTKBma.ToString
                    txtHauptnutzer.Text = DBObject.sHauptnutzer.ToString
                    cbboxVerantwTKBMA.DataSource = VerantwQUAVARELMa
                    cbboxHauptnutzer.DataSource = Hauptnutzer
                    cbboxVerantwTKBMA.DisplayMember = "Bezeichnung"
                    cbboxHauptnutzer.DisplayMember = "Bezeichnung"
                    cbboxVerantwTKBMA.ValueMember = "Keyvalue"
                    cbboxHauptnutzer.ValueMember = "Keyvalue"
                    ' An empty value selects 0 and blanks the text; otherwise the stored string is
                    ' used as the key to select.
                    If DBObject.sverantwTKBma.ToString = "" Then
                        cbboxVerantwTKBMA.SelectedValue = 0
                        cbboxVerantwTKBMA.Text = ""
                    Else
                        cbboxVerantwTKBMA.SelectedValue = DBObject.sverantwTKBma.ToString
                    End If
                    If DBObject.sHauptnutzer.ToString = "" Then
                        cbboxHauptnutzer.SelectedValue = 0
                        cbboxHauptnutzer.Text = ""
                    Else
                        cbboxHauptnutzer.SelectedValue = DBObject.shauptnutzer.ToString
                    End If

                Case 5

                Case 6

            End Select
            ' All common fields share one Try. A failure on one field leaves the fields after it
            ' unset, without any message. A date that is not stored shows blank.
            Try
                txtBezeichnung.Text = DBObject.sbezeichnung.Value
                txtBeschreibung.Text = DBObject.sbeschreibung.Value
                txtErstelltam.Text = If(DBObject.daerstellt_am.IsNull, "", DBObject.daerstellt_am.Value)
                txtMutiertam.Text = If(DBObject.damutiert_am.IsNull, "", DBObject.damutiert_am.Value)
                cbAktiv.Checked = (DBObject.baktiv.Value = True)
                txtMutierer.Text = DBObject.MutiererText
                txtSequenz.Value = DBObject.isequenz.value

            Catch ex As Exception

            End Try

            ' Runs after the common fields are filled; for Funktionen it overwrites cbCID.
            Refresh_Beziehungen(0)
            Try
                ' Each caption step has its own Try, so a control without a parent form still gets
                ' its report button, security and handlers.
                Me.ParentForm.Text = Type
            Catch ex As Exception

            End Try
            Try
                Me.ParentForm.Text = Me.ParentForm.Text & ": " & txtBezeichnung.Text
            Catch ex As Exception

            End Try
            tsbtnReport.Visible = False
            ' The report button appears when at least one object row has a Standardauswertung
            ' above 0 and an Objektnr that maps to the current Type. A row with an empty value is
            ' skipped before the numeric test, and a value of 0 leaves the button hidden.
            For Each o As DataRow In Globals.Objekt.Rows
                If o("Standardauswertung").ToString <> "" Then
                    If o("Standardauswertung") > 0 And
                            Datenklasse.Get_SelectionTypeText(o("Objektnr")) = Type Then
                        tsbtnReport.Visible = True
                    End If
                End If
            Next

            sec.Set_Form_Security(Me)
            ' A read-only data object disables saving, adding and deleting; otherwise all three
            ' are enabled again.
            If sec.Check_DataObjectReadonly(Type) = True Then

                TSBtnSave.Enabled = False
                TSBtnAddNew.Enabled = False
                TSBtnDelete.Enabled = False
            Else
                TSBtnSave.Enabled = True
                TSBtnAddNew.Enabled = True
                TSBtnDelete.Enabled = True
            End If
            ' AllowDrop is only switched off here and never switched back on.
            If TSBtnSave.Enabled = False Or TSBtnSave.Visible = False Then
                Me.AllowDrop = False
            End If
            Me.Check_ParentValues()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Sits outside the Try, so handlers are hooked even when loading failed and a message was
        ' shown.
        AddChanges(Me)
        ' Must come last, because the assignments above raise change events through handlers left
        ' from earlier refreshes.
        FormDataChanged = False
    End Sub


    Public Sub Refresh_Beziehungen(Optional Position As Integer = 0)

        ' Passes the current record and connection context to Beziehungen1, lets it reload, and
        ' uses its Boolean result for the CID display.
        Me.Cursor = Cursors.WaitCursor
        Me.Beziehungen1.SuspendLayout()
        Beziehungen1.IsRefreshed = False

        Beziehungen1.ConnectionString = ConnectionString
        Beziehungen1.Generic_Event_Handler = Globals.Generic_Event_Handler
        Beziehungen1.Mitarbeiternr = Mitarbeiternr
        Beziehungen1.TempFilePath = TempFilePath
        Beziehungen1.KeyValue = KeyValue
        Beziehungen1.Type = Type

        lblcid_a.Visible = False
        ' For Funktionen, the relations result is the CID value itself. cbCID is disabled there,
        ' so this does not set FormDataChanged.
        If Datenklasse.Get_Selectiontype(Type) = DataClass.Struktur_Selectiontype.Funktionen Then
            cbCID.Checked = Beziehungen1.Refresh_Details(Position)
        End If

        If Datenklasse.Get_Selectiontype(Type) <> DataClass.Struktur_Selectiontype.Funktionen Then
            Beziehungen1.IsRefreshed = False
            Dim cidAusser As Boolean = Beziehungen1.Refresh_Details(Position)


            ' For other types, lblcid_a appears only when the relations result is True but the
            ' record's own CID box is unchecked. For example, result True with cbCID unchecked
            ' shows the label, while cbCID checked hides it.
            If cidAusser Then
                If cbCID.Checked Then
                Else
                    lblcid_a.Visible = True
                End If
            Else
                lblcid_a.Visible = False
            End If

        End If
        Me.Beziehungen1.ResumeLayout()
        ' IsRefreshed ends False on every path through this method.
        Beziehungen1.IsRefreshed = False
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub Init_Comp()
        Try
            Dim DBConnect As New DB.DB_Connection
            ' The connection string is read from Globals and written back, so Globals, the shared
            ' connection and Beziehungen1 all use the same value.
            ConnectionString = Globals.sConnectionString
            Globals.conn.sConnectionString = ConnectionString

            Globals.sConnectionString = ConnectionString
            Globals.Mitarbeiternr = Mitarbeiternr
            Globals.TmpFilepath = TempFilePath
            Beziehungen1.ConnectionString = ConnectionString
            Beziehungen1.Mitarbeiternr = Mitarbeiternr
            Beziehungen1.TempFilePath = TempFilePath


            Dim Objekt As New DB.clsObjekt
            Dim ObjektBeziehung As New DB.clsObjektBeziehung
            Objekt.cpMainConnectionProvider = Globals.conn
            ObjektBeziehung.cpMainConnectionProvider = Globals.conn
            Try
                ' Globals.Objekt is the table that Refresh_Details scans for report settings. A
                ' failed load is ignored and leaves the previous global tables in place.
                Globals.Objekt = Objekt.SelectAll
                Globals.Objekt_Beziehung = ObjektBeziehung.SelectAll
                Objekt.Dispose()
                ObjektBeziehung.Dispose()
            Catch ex As Exception

            End Try


        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Forwards a double click in the relations view to this control's own event with the same key,
    ''' type and new-window flag.
    ''' </summary>
    Private Sub Beziehungen1_C1Beziehungen_DoubleClicked(keyvalue As Integer, Typ As String, NewWindows As Boolean) Handles Beziehungen1.C1Beziehungen_DoubleClicked
        RaiseEvent Beziehungen_DoubleClicked(keyvalue, Typ, NewWindows)
    End Sub

End Class
