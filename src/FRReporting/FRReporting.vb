Imports System.Data.SqlClient

Namespace Global._FRReporting
''' <summary>Standard reports: the query of an Auswertung row, shown in a window.</summary>
Public Class _FRReporting
    Public Property ConnectionString As String
    Public Property Mitarbeiternr As Integer
    Public Property TempFilePath As String

    ''' <summary>
    ''' Runs the Abfrage of Auswertung reportNr with parameterName = value and shows the rows in a
    ''' window titled with its Bezeichnung, an MDI child of mdiParent where one is given.
    ''' </summary>
    Public Sub DefaultReport(reportNr As Integer, parameterName As String, value As String, mdiParent As Form)
        Dim rep As New DataTable, daten As New DataTable
        Using con As New SqlConnection(ConnectionString)
            Dim cmd As New SqlCommand("SELECT Bezeichnung, Abfrage FROM Auswertung WHERE Auswertungnr = @Auswertungnr", con)
            cmd.Parameters.AddWithValue("@Auswertungnr", reportNr)
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(rep)
            cmd = New SqlCommand(rep.Rows(0)("Abfrage").ToString, con)
            cmd.Parameters.AddWithValue(parameterName, value)
            da = New SqlDataAdapter(cmd)
            da.Fill(daten)
        End Using
        Dim frm As New Form
        frm.Text = rep.Rows(0)("Bezeichnung").ToString
        frm.Size = New Size(800, 500)
        Dim grid As New DataGridView
        grid.Dock = DockStyle.Fill
        grid.ReadOnly = True
        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        grid.DataSource = daten
        frm.Controls.Add(grid)
        If mdiParent IsNot Nothing Then frm.MdiParent = mdiParent
        frm.Show()
    End Sub
End Class
End Namespace
