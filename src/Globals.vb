''' <summary>
''' Holds application-wide state shared by the rest of the program: the connection provider, lookup
''' tables, employee number and paths. Check_Beziehung reads Objekt_Beziehung, so that table must be
''' filled before it is called.
''' </summary>
Module Globals
    Public Spaltendaten As New DataTable
    Public sConnectionString As String
    Public conn As New Global._AllgMainObjekte.DB.clsConnectionProvider
    Public ConnectionFileName As String = ""
    Public Mitarbeiternr As Integer
    Public TmpFilepath As String
    Public Objekt As New DataTable
    Public Objekt_Beziehung As New DataTable
    Public SecurityDaten As New DataSet
    Public VerantwTKBMA_Data As New DataTable
    Public KontaktSD_Data As New DataTable
    Public WithEvents Generic_Event_Handler As New Global._Generic_Event_Handler.Generic_Event_Handler


    ''' <summary>
    ''' Returns on the first active row whose Objekt1 and Objekt2 match, writing Objektname and
    ''' Key_Umdrehen through the ByRef arguments. With no match, or an empty table, it returns False
    ''' and leaves both arguments unchanged.
    ''' </summary>
    Function Check_Beziehung(ByRef TargetDBObject As String, ByVal Type1 As Integer, ByVal type2 As Integer, ByRef Change_Keys As Boolean) As Boolean
        For Each row As DataRow In Objekt_Beziehung.Rows
            If row("Objekt1") = Type1 And row("Objekt2") = type2 And row("Aktiv") = True Then
                TargetDBObject = row("Objektname")
                Change_Keys = row("Key_Umdrehen")
                Return True
            End If
        Next
        Return False
    End Function
End Module
