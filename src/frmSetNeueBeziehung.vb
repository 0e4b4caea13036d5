' Lets the user pick a record to link to a given source record. Load fills the grid C1Daten with
' active Funktionsstellen when Type is 0, or with active Personal when Type is 1. A double-click
' or the context menu passes the selected row to AllgMainObjekte.Add_New_Beziehung, together with
' connection settings from Globals and Sourceid as the key. The caller must set Type,
' SourceBezeichnung, Sourceid and Mitarbeiternr before the form loads. ObjektAnzeigen raises an
' event carrying the selected row's id.
Imports _DataClass
Public Class frmSetNeueBeziehung

  Private m_sourceid As Integer
  Private m_sourcebezeichnung As String
  ''' <summary>
  ''' Only 0 and 1 bind a list in Load. Any other value leaves the grid empty, and the double-click
  ''' takes the Else branch.
  ''' </summary>
  Private m_type As Integer

  Private m_mitarbeiternr As Integer


  Public Property Sourceid() As Integer
    Get
      Sourceid = m_sourceid
    End Get
    Set(ByVal value As Integer)
      m_sourceid = value
    End Set
  End Property

  Public Property SourceBezeichnung() As String
    Get
      SourceBezeichnung = m_sourcebezeichnung
    End Get
    Set(ByVal value As String)
      m_sourcebezeichnung = value
    End Set
  End Property

  Public Property Type() As Integer
    Get
      Type = m_type

    End Get
    Set(ByVal value As Integer)
      m_type = value

    End Set
  End Property


  Public Property Mitarbeiternr() As Integer

    Get
      Mitarbeiternr = m_mitarbeiternr

    End Get
    Set(ByVal value As Integer)
      m_mitarbeiternr = value

      '---------- dient als Übergabe parameter für die Connectionsstring
      Globals.Mitarbeiternr = value

    End Set
  End Property

  Private Sub frmSetNeueBeziehung_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    Me.TextBox1.Text = SourceBezeichnung


    ' Load reads Type only once, so changing it after the form is shown does not rebind the grid.
    If Type = 0 Then
      Dim dc As New _DataClass.DataClass
      Dim dt As DataTable = dc.Get_Aktive_Funktionsstellen()
      Me.C1Daten.DataSource = dt
      Me.C1Daten.DataMember = dt.TableName
      ' Column 0 holds the key and is hidden by its zero width. The handlers below read it as the
      ' id and read column 1 as the name.
      Me.C1Daten.Splits(0).DisplayColumns(0).Width = 0
      Me.C1Daten.Splits(0).DisplayColumns(1).Width = 200
      Me.C1Daten.Splits(0).DisplayColumns(2).Width = 100

    End If

    If Type = 1 Then
      Dim dc As New _DataClass.DataClass
      Dim dt As DataTable = dc.Get_Aktives_Personal()
      Me.C1Daten.DataSource = dt
      Me.C1Daten.DataMember = dt.TableName
      Me.C1Daten.Splits(0).DisplayColumns(0).Width = 0
      Me.C1Daten.Splits(0).DisplayColumns(1).Width = 200
      Me.C1Daten.Splits(0).DisplayColumns(2).Width = 100
    End If


  End Sub

  Private Sub TSBtnQuit_Click(sender As Object, e As EventArgs) Handles TSBtnQuit.Click
    Me.Close()
  End Sub

  Private Sub C1Daten_DoubleClick(sender As Object, e As EventArgs) Handles C1Daten.DoubleClick

    ' The helper form is only used to call Add_New_Beziehung and is disposed right after the call.
    Dim frm As New AllgMainObjekte
    frm.txtBezeichnung.Text = CStr(Me.C1Daten.Columns(1).Value)

    ' Both branches pass the same table name. They differ only in the Type string and the fifth
    ' argument, which is True for list type 0.
    If Type = 0 Then
      frm.ConnectionFilename = Globals.ConnectionFileName
      frm.ConnectionString = Globals.sConnectionString
      frm.TempFilePath = Globals.TmpFilepath
      frm.Mitarbeiternr = Mitarbeiternr
      frm.Type = "Personal"
      frm.KeyValue = Sourceid

      frm.Add_New_Beziehung(CStr(Me.C1Daten.Columns(0).Value), _DataClass.DataClass.Struktur_Selectiontype.von_vielen_Beziehung_Eintragen, CStr(Me.C1Daten.Columns(1).Value), "_DataClass.db.Personal_FunktionStelle", True, 0, False)
    Else
      frm.ConnectionFilename = Globals.ConnectionFileName
      frm.ConnectionString = Globals.sConnectionString
      frm.TempFilePath = Globals.TmpFilepath
      frm.Mitarbeiternr = Mitarbeiternr
      frm.Type = "Funktionstelle"
      frm.KeyValue = Sourceid

      frm.Add_New_Beziehung(CStr(Me.C1Daten.Columns(0).Value), _DataClass.DataClass.Struktur_Selectiontype.von_vielen_Beziehung_Eintragen, CStr(Me.C1Daten.Columns(1).Value), "_DataClass.db.Personal_FunktionStelle", False, 0, False)

    End If

    frm.Dispose()
  End Sub


  ''' <summary>
  ''' Moving the bookmark on every press makes the context menu and the Columns(...).Value reads use
  ''' the row under the pointer.
  ''' </summary>
  Private Sub C1Daten_MouseDown(sender As Object, e As MouseEventArgs) Handles C1Daten.MouseDown
    '---select the row clicked
    Me.C1Daten.Bookmark = Me.C1Daten.RowContaining(e.Y)
  End Sub

  Private Sub BeziehungErstellenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeziehungErstellenToolStripMenuItem.Click
    ' Reusing the double-click handler makes both ways of creating a relation behave identically.
    Call C1Daten_DoubleClick(sender, e)
  End Sub

  '---- event falls Beziehung angezeigt wird
  Public Delegate Sub C1Beziehungen_DoubleClickedEventHandler(ByVal keyvalue As Integer, ByVal Typ As String, ByVal NewWindows As Boolean)
  Public Event C1Beziehungen_DoubleClicked As C1Beziehungen_DoubleClickedEventHandler


  ''' <summary>
  ''' The type string names the listed records, so type 0 sends "Funktionstelle" with the selected
  ''' id.
  ''' </summary>
  Private Sub ObjektAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ObjektAnzeigenToolStripMenuItem.Click
    If Type = 0 Then
      RaiseEvent C1Beziehungen_DoubleClicked(CInt(Me.C1Daten.Columns(0).Value), "Funktionstelle", True)
    Else
      RaiseEvent C1Beziehungen_DoubleClicked(CInt(Me.C1Daten.Columns(0).Value), "Personal", True)

    End If

  End Sub

  Private Sub C1Daten_Click(sender As Object, e As EventArgs) Handles C1Daten.Click

  End Sub
End Class
