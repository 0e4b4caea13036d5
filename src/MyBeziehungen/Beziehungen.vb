Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid

Namespace Global._MyBeziehungen
''' <summary>
''' Relations list of one object (Type, KeyValue): the rows of the Type's Objekt.Stored_Proc_Beziehungen
''' (id, mkey, Typ, Bezeichnung, Beschreibung, sequenz, Beziehungstyp, Aktiv, CID).
''' </summary>
Public Class Beziehungen
    Public Property ConnectionString As String
    Public Property Generic_Event_Handler As Object
    Public Property IsRefreshed As Boolean
    Public Property KeyValue As Integer
    Public Property Mitarbeiternr As Integer
    Public Property TempFilePath As String
    Public Property Type As String

    Public Event C1Beziehungen_DoubleClicked(keyvalue As Integer, Typ As String, NewWindows As Boolean)
    Public Event Edit_Entry(id As Integer, Typ As String)
    Public Event Delete_Entry(id As Int32, typ As String)
    Public Event Delete_Entries(grid As C1TrueDBGrid)

    ''' <summary>
    ''' Last table bound by Refresh_Details; it is empty until the first call, so HasRow is False
    ''' before it.
    ''' </summary>
    Dim Daten As New DataTable

    ''' <summary>
    ''' Lists the relations, makes the one with id = Position current and returns True when a
    ''' related object is CID-relevant (CID = 1).
    ''' </summary>
    Public Function Refresh_Details(Position As Integer) As Boolean
        Dim dt As New DataTable("Beziehungen")
        Using con As New SqlConnection(ConnectionString)
            con.Open()
            Dim cmd As New SqlCommand("SELECT Stored_Proc_Beziehungen FROM Objekt WHERE Bezeichnung = @Type", con)
            cmd.Parameters.AddWithValue("@Type", Type & "")
            ' Convert.ToString gives an empty string both for no row (Nothing) and for a NULL
            ' column (DBNull), so either case skips the query and binds an empty table without
            ' columns.
            Dim proc As String = Convert.ToString(cmd.ExecuteScalar())
            If proc <> "" Then
                cmd = New SqlCommand(proc, con)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@iKeyValue", KeyValue)
                Dim da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End If
        End Using
        Daten = dt
        C1Beziehungen.DataSource = dt
        Dim cid As Boolean = False
        ' Width 0 hides id and mkey while they stay in the data for the handlers' Columns("id")
        ' and Columns("mkey") reads.
        For i As Integer = 0 To dt.Columns.Count - 1
            Dim n As String = dt.Columns(i).ColumnName.ToLower
            If n = "id" Or n = "mkey" Then C1Beziehungen.Splits(0).DisplayColumns(i).Width = 0
        Next
        For i As Integer = 0 To dt.Rows.Count - 1
            ' For rows with id 5, 9 and 12 and Position 9, the current row becomes index 1; with
            ' no match the current row is left as the grid set it.
            If dt.Columns.Contains("id") AndAlso CInt(dt.Rows(i)("id")) = Position Then C1Beziehungen.Bookmark = i
            ' A NULL CID counts as not relevant; one row with CID = 1 is enough for True.
            If dt.Columns.Contains("CID") AndAlso Not IsDBNull(dt.Rows(i)("CID")) AndAlso CInt(dt.Rows(i)("CID")) = 1 Then cid = True
        Next
        IsRefreshed = True
        Return cid
    End Function

    Private Function HasRow() As Boolean
        Return Daten.Rows.Count > 0 AndAlso C1Beziehungen.Bookmark >= 0
    End Function

    Private Sub C1Beziehungen_DoubleClick(sender As Object, e As EventArgs) Handles C1Beziehungen.DoubleClick
        ' mkey and Typ name the object to open; NewWindows is False here and True from the new
        ' window menu item.
        If HasRow() Then RaiseEvent C1Beziehungen_DoubleClicked(CInt(C1Beziehungen.Columns("mkey").Value), C1Beziehungen.Columns("Typ").Value.ToString, False)
    End Sub

    Private Sub C1Beziehungen_MouseDown(sender As Object, e As MouseEventArgs) Handles C1Beziehungen.MouseDown
        '---select the row clicked
        Dim r As Integer = C1Beziehungen.RowContaining(e.Y)
        ' Below the last row RowContaining gives -1 and the current row is kept.
        If r >= 0 Then C1Beziehungen.Bookmark = r
    End Sub

    Private Sub NeuesFensterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeuesFensterToolStripMenuItem.Click
        If HasRow() Then RaiseEvent C1Beziehungen_DoubleClicked(CInt(C1Beziehungen.Columns("mkey").Value), C1Beziehungen.Columns("Typ").Value.ToString, True)
    End Sub

    Private Sub BearbeitenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BearbeitenToolStripMenuItem.Click
        ' Edit and delete pass the relation row's id, not the mkey the double-click sends.
        If HasRow() Then RaiseEvent Edit_Entry(CInt(C1Beziehungen.Columns("id").Value), C1Beziehungen.Columns("Typ").Value.ToString)
    End Sub

    Private Sub LoeschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoeschenToolStripMenuItem.Click
        If Not HasRow() Then Exit Sub
        ' With several rows selected, the grid itself goes to the handler, which reads the
        ' selection; otherwise only the current row's id is sent.
        If C1Beziehungen.SelectedRows.Count > 1 Then
            RaiseEvent Delete_Entries(C1Beziehungen)
        Else
            RaiseEvent Delete_Entry(CInt(C1Beziehungen.Columns("id").Value), C1Beziehungen.Columns("Typ").Value.ToString)
        End If
    End Sub
End Class
End Namespace
