' A designer-backed UserControl that edits one record, keeping its settings both in private fields
' and in the shared Globals and Datenklasse objects so that other code sees the same connection,
' employee number and temp path. Most setters write only when the value actually changes, and then
' copy it outward. ConnectionFilename re-runs Init_Comp and KeyValue re-runs Refresh_Details. A
' shared Generic_Event_Handler is held WithEvents, and its MainObject_Saved is re-raised as this
' control's own event. isDirty joins the change flag with the add-new and new-entry state.
Imports C1.Win.C1TrueDBGrid
Imports _AllgMainObjekte.db
Imports _Generic_Event_Handler
Imports _DataClass
Imports System.Windows.Forms


Imports _AllgMainObjekte.utils
Imports _FRReporting
Imports _MyBeziehungen

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AllgMainObjekte
    Inherits System.Windows.Forms.UserControl
#Region "4.2.2"

#Region "Properties & Member"

    ''' <summary>
    ''' DefaultValue only steers designer serialization and the property grid; the backing field
    ''' still starts as Nothing.
    ''' </summary>
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Description("ConnectionFileName")> _
<System.ComponentModel.Category("Options")> _
    Public Property ConnectionFilename() As String
        Get
            Return m_ConnectionFilename
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so assigning "" to a never-set
            ' filename changes nothing and does not call Init_Comp.
            If m_ConnectionFilename <> value Then
                m_ConnectionFilename = value
                ' The global is written before Init_Comp runs, so by that call it already holds
                ' the new file name.
                Globals.ConnectionFileName = value
                Init_Comp()
            End If

        End Set
    End Property
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Description("ConnectionString")> _
 <System.ComponentModel.Category("Options")> _
    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            ' Unlike ConnectionFilename, a new connection string is only copied to Globals.conn
            ' and Datenklasse; no re-initialisation happens here.
            If m_ConnectionString <> value Then
                m_ConnectionString = value
                Globals.conn.sConnectionString = m_ConnectionString
                Datenklasse.ConnectionString = m_ConnectionString

            End If

        End Set
    End Property
    ''' <summary>
    ''' The designer default is 1, but the field starts at 0 until the property is assigned.
    ''' </summary>
    <System.ComponentModel.DefaultValue(1)> _
    <System.ComponentModel.Description("Mitarbeiternr")> _
<System.ComponentModel.Category("Options")> _
    Public Property Mitarbeiternr() As Integer
        Get
            Return m_Mitarbeiternr
        End Get
        Set(ByVal value As Integer)
            ' The value is mirrored into Globals and Datenklasse only on change, so both keep the
            ' last distinct number assigned.
            If m_Mitarbeiternr <> value Then
                m_Mitarbeiternr = value
                Globals.Mitarbeiternr = m_Mitarbeiternr
                Datenklasse.Mitarbeiternr = m_Mitarbeiternr
            End If

        End Set
    End Property
    <System.ComponentModel.DefaultValue("h:\tssettings\themenmgmt")> _
    <System.ComponentModel.Description("Temp Filepath")> _
    <System.ComponentModel.Category("Options")> _
    Public Property TempFilePath() As String
        Get
            Return m_TempFilePath
        End Get
        Set(ByVal value As String)
            ' The path is only stored and copied to Globals.TmpFilepath; it is not checked or
            ' created here.
            If m_TempFilePath <> value Then
                m_TempFilePath = value
                Globals.TmpFilepath = m_TempFilePath
            End If
        End Set
    End Property
    Private m_ConnectionFilename As String
    Private m_ConnectionString As String
    Private m_Mitarbeiternr As Integer
    Private m_TempFilePath As String
    Private m_keyvalue As Integer
    Private m_TargetObjekt As String
    Private m_Type As String
    Private m_treehandle As Integer
    ''' <summary>
    ''' Typed backing field for the Object-typed Generic_Event_Handler property.
    ''' </summary>
    Private m_Generic_Event_Handler As _Generic_Event_Handler.Generic_Event_Handler

    Private m_tag_externe_ma As String
    <System.ComponentModel.DefaultValue(1)> _
         <System.ComponentModel.Description("KeyValue")> _
    <System.ComponentModel.Category("Options")> _
    Public Property KeyValue() As Integer
        Get
            Return m_keyvalue
        End Get
        Set(ByVal value As Integer)
            ' The detail view is reloaded only for a different key: going from 0 to 5 calls
            ' Refresh_Details, but assigning 5 again does not.
            If m_keyvalue <> value Then
                m_keyvalue = value
                Refresh_Details()
            End If
        End Set
    End Property
    <System.ComponentModel.DefaultValue("_AllgMainObjekte.db.Personal_Funktionstelle")> _
  <System.ComponentModel.Description("TargetObject")> _
<System.ComponentModel.Category("Options")> _
    Public Property TargetObjekt() As String
        Get
            Return m_TargetObjekt
        End Get
        Set(ByVal value As String)
            ' TargetObjekt and Type are only stored, with no side effects in this class.
            If m_TargetObjekt <> value Then
                m_TargetObjekt = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' gibt an welches Objekt ausgewählt ist. Bereich, Server, Netzanschluss
    ''' </summary>
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Description("Type")> _
<System.ComponentModel.Category("Options")> _
    Public Property Type() As String
        Get
            Return m_Type
        End Get
        Set(ByVal value As String)
            If m_Type <> value Then
                m_Type = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' TreeHandle, NewEntry and tag_externe_ma assign without a change check and trigger nothing
    ''' else.
    ''' </summary>
    Public Property TreeHandle() As Integer
        Get
            Return m_treehandle

        End Get
        Set(ByVal value As Integer)
            m_treehandle = value
        End Set
    End Property

    ''' <summary>
    ''' The property takes an Object, so on assignment the value is converted to
    ''' Generic_Event_Handler and an incompatible object throws InvalidCastException.
    ''' </summary>
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Description("Type")> _
 <System.ComponentModel.Category("Options")> _
Public Property Generic_Event_Handler() As Object
        Get
            Return m_Generic_Event_Handler
        End Get
        Set(ByVal value As Object)
            ' The order matters: the field, then Globals, then evh. Assigning the WithEvents evh
            ' moves the MainObject_Saved subscription from the old handler to the new one.
            m_Generic_Event_Handler = value
            Globals.Generic_Event_Handler = m_Generic_Event_Handler
            evh = Globals.Generic_Event_Handler
        End Set
    End Property


    Public Property NewEntry() As Boolean
        Get
            Return M_NewEntry
        End Get
        Set(ByVal value As Boolean)
            M_NewEntry = value
        End Set
    End Property

    Public Property tag_externe_ma() As String
        Get
            Return m_tag_externe_ma
        End Get
        Set(ByVal value As String)
            m_tag_externe_ma = value
        End Set
    End Property

    ''' <summary>
    ''' While OnAddNew is set, the getter reports clean whatever FormDataChanged holds.
    ''' </summary>
    Public Property isDirty() As Boolean
        Get
            If OnAddNew Then Return False
            Return FormDataChanged
        End Get
        Set(ByVal value As Boolean)
            ' The flag is stored before the NewEntry check, so it is already False when
            ' Delete_Entry runs.
            FormDataChanged = value
            ' Clearing the flag on a new entry (NewEntry True, value False) calls Delete_Entry for
            ' the current KeyValue, passed as both key arguments, with the parent form and False.
            If NewEntry And value = False Then
                Delete_Entry(KeyValue, KeyValue, ParentForm, False)
            End If
        End Set
    End Property

#End Region

#Region "Events "

    ''' <summary>
    ''' Declared for consumers of the control; nothing in this class raises it.
    ''' </summary>
    Public Event Beziehungen_DoubleClicked As Beziehungen_DoubleClickedEventHandler

    ''' <summary>
    ''' Raised only from evh_MainObject_Saved.
    ''' </summary>
    Public Event MainObject_Saved As MainObject_SavedEventHandler
#End Region
#End Region
#Region "Klassenspezifisch"

    Dim TargetDBObject As String

#End Region
#Region "Save_Values"
#End Region
#Region "Toolbar"



#End Region
    Dim Change_Keys As Boolean
#Region "Delete"

#End Region

    ''' <summary>
    ''' Initialised from Globals when the control is constructed; the Generic_Event_Handler setter
    ''' later replaces it. While it is Nothing, no save notifications arrive.
    ''' </summary>
    Private WithEvents evh As _Generic_Event_Handler.Generic_Event_Handler = Globals.Generic_Event_Handler

    ''' <summary>
    ''' Only the key is passed on; parentid is dropped because the control's MainObject_Saved event
    ''' carries one argument.
    ''' </summary>
    Private Sub evh_MainObject_Saved(ByVal key As Integer, ByVal parentid As Integer) Handles evh.MainObject_Saved
        RaiseEvent MainObject_Saved(key)
    End Sub

#Region "Breadcrumb"

#Region "TextChanged"
#End Region


#End Region


#Region "Combobox"
#Region "Verwaltung_durch"


#End Region
#End Region

#Region "Commands"

#End Region
#Region "KeyValue"

#End Region

    Dim Save_Verwaltung_Durch As Integer
    Dim Save_Verwaltung_mit As Integer
    Dim Save_Dateneigentuemer As Integer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls are declared Friend WithEvents so that Handles clauses can bind to their events
    ''' and code in the same assembly can reach them.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSBtnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtBezeichnung As System.Windows.Forms.TextBox
    Friend WithEvents lblAktiv As System.Windows.Forms.Label
    Friend WithEvents txtMutierer As System.Windows.Forms.TextBox
    Friend WithEvents lblBezeichnung As System.Windows.Forms.Label
    Friend WithEvents txtMutiertam As System.Windows.Forms.TextBox
    Friend WithEvents lblBeschreibung As System.Windows.Forms.Label
    Friend WithEvents txtErstelltam As System.Windows.Forms.TextBox
    Friend WithEvents txtBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblErstelltam As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ctxMenuBeziehungen As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InEinemNeuenFensterÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtParent As System.Windows.Forms.TextBox
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Friend WithEvents Beziehungen1 As _MyBeziehungen.Beziehungen
    Friend WithEvents lblSequenz As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtTGNummer As System.Windows.Forms.TextBox
    Friend WithEvents lblTGNummer As System.Windows.Forms.Label
    Friend WithEvents lblFunktionsnummer As System.Windows.Forms.Label
    Friend WithEvents txtFunktionsnummer As System.Windows.Forms.TextBox
    Friend WithEvents lblFunktionsstelle As System.Windows.Forms.Label
    Friend WithEvents txtFunktionsstelle As System.Windows.Forms.TextBox
    Friend WithEvents TSBtnAddNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnDelete As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The sequence is edited with a NumericUpDown, so its value is bounded by that control's
    ''' Minimum and Maximum.
    ''' </summary>
    Friend WithEvents txtSequenz As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbAktiv As System.Windows.Forms.CheckBox
    Friend WithEvents TSBtnSetSecurityObject As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtPrimaryKey As System.Windows.Forms.TextBox
    Friend WithEvents tsbtncopy1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCopy2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblVerwaltungMit As Label
    Friend WithEvents lblVerwaltungDurch As Label
    Friend WithEvents lblDateneigentuemer As Label
    Friend WithEvents cbCID As CheckBox
    Friend WithEvents lblCID As Label
    Friend WithEvents lblcid_a As Label
    Friend WithEvents ctxMenuAktiv As ContextMenuStrip
    Friend WithEvents KopierenToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The DotNetBar ComboBoxEx controls hold the management, data-owner, responsible-employee and
    ''' main-user selections next to their labels.
    ''' </summary>
    Friend WithEvents cbboxVerwaltungMit As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents cbboxVerwaltungDurch As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents cbboxDateneigentuemer As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblVerantwTKBMA As Label
    Friend WithEvents txtVerantwQUAVARELMa As TextBox
    ''' <summary>
    ''' The date is held both in a DateTimePicker and in a MaskedTextBox, which stay separate
    ''' controls.
    ''' </summary>
    Friend WithEvents dtPickernaechstePruefung As DateTimePicker
    Friend WithEvents txtnaechstePruefung As MaskedTextBox
    Friend WithEvents lblnaechstepruefung As Label
    Friend WithEvents cbboxVerantwTKBMA As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblEmail As Label
    Friend WithEvents txtMail As TextBox
    Friend WithEvents txtHauptnutzer As TextBox
    ''' <summary>
    ''' cbboxHauptnutzer sits beside txtHauptnutzer, so the main user has both a combo box and a
    ''' text field.
    ''' </summary>
    Friend WithEvents cbboxHauptnutzer As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblHauptnutzer As Label

End Class
