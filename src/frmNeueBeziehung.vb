' Dialog for creating a relationship: the constructor loads relationship types from master data
' into a combo box and preselects "Zugehörig". Checking the temporary box grows Panel2 and the
' form by 227 pixels and fills the staff and service-desk contact lists through Load_Kontakte;
' unchecking shrinks both back. OK and Cancel only set DialogResult (OK or Abort) and close, so
' the caller reads the chosen values from the controls afterwards.
Imports _DataClass
Imports System.ComponentModel

Public Class frmNeueBeziehung
    Dim dc As New DataClass
    Dim sec As New Utils.MySecurity
    Dim m_temporaer As Boolean
    Dim Datenklasse As New DataClass
    Dim kontaktfb As New DataTable
    Dim Kontaktsd As New DataTable
    Public Property Temporaer As Boolean
        Get
            Return m_temporaer
        End Get
        Set(value As Boolean)
            m_temporaer = value
        End Set
    End Property

    Private Sub frmNeueBeziehung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A height of 1 keeps the contact panel collapsed until the temporary box is checked.
        Panel2.Height = 1
        sec.Set_Form_Security(Me)
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Connection and staff number must be set before Get_Stammdaten is called below.
        dc.ConnectionString = Globals.sConnectionString
        dc.Mitarbeiternr = Globals.Mitarbeiternr
        Dim dt As DataTable = dc.Get_Stammdaten("Beziehungstyp", "Bezeichnung")
        cbbeziehungstyp.DataSource = dt
        cbbeziehungstyp.DisplayMember = "bezeichnung"
        cbbeziehungstyp.ValueMember = "KeyValue"

        ' If several rows match, the last one stays selected; if none match, the combo box keeps
        ' its default selection.
        For Each r As DataRow In dt.Rows
            If r.Item("Bezeichnung") = "Zugehörig" Then
                cbbeziehungstyp.SelectedValue = r.Item("keyvalue")
            End If
        Next

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub


    Private Sub cbTemporaer_CheckedChanged(sender As Object, e As EventArgs) Handles cbTemporaer.CheckedChanged
        If cbTemporaer.Checked = True Then
            Me.Cursor = Cursors.WaitCursor
            Panel2.Height = 227
            Me.Height += 227
            Load_Kontakte()
            Me.Cursor = Cursors.Default
        Else
            Panel2.Height = 1
            ' Subtracts the same 227 pixels added on checking, so the form returns to its original
            ' height.
            Me.Height -= 227
            cbboxKontaktSD.EndUpdate()
            cbboxKontaktFB.EndUpdate()
        End If
    End Sub
    ''' <summary>Fills the staff and service desk lists (also used by frmBeziehungEdit).</summary>
    Protected Sub Load_Kontakte()
            ' Redrawing of both lists is suspended while their data sources are bound and resumed
            ' at the end.
            cbboxKontaktFB.BeginUpdate()
            cbboxKontaktSD.BeginUpdate()
            kontaktfb = Datenklasse.Get_Stammdaten("Personal", "Bezeichnung")
            cbboxKontaktFB.DataSource = kontaktfb
            cbboxKontaktFB.DisplayMember = "Bezeichnung"
            cbboxKontaktFB.ValueMember = "Keyvalue"
            ' Service-desk contacts are cached globally and queried only while that table is still
            ' empty.
            If Globals.KontaktSD_Data.Rows.Count = 0 Then
                Globals.KontaktSD_Data = Datenklasse.Get_Stammdaten("Servicedesk", "Bezeichnung")
            End If
            cbboxKontaktSD.DataSource = Globals.KontaktSD_Data
            cbboxKontaktSD.DisplayMember = "Bezeichnung"
            cbboxKontaktSD.ValueMember = "KeyValue"
            cbboxKontaktSD.EndUpdate()
            cbboxKontaktFB.EndUpdate()
    End Sub
    Private Sub SecurityObjekte_Click(sender As Object, e As EventArgs) Handles SecurityObjekte.Click
        If InputBox("Passwort:") = "341211" Then
            ' Runs only when the text entered in the input box matches the fixed value.
            sec.List_Form_Controls(Me)
            sec.Print_Screen(Me)
        End If
    End Sub
End Class
