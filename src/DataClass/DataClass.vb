Namespace Global._DataClass
    ''' <summary>
    ''' Lookups and small writes for the control and its dialogs. ConnectionString and
    ''' Mitarbeiternr are shared by all instances, so instances that nobody configures work too;
    ''' without a ConnectionString, Globals.sConnectionString is used.
    ''' </summary>
    Public Class DataClass
        Private Shared s_ConnectionString As String
        Private Shared s_Mitarbeiternr As Integer

        ''' <summary>Objektnr of an object type, as Refresh_Details and Save_Data branch on it.</summary>
        Public Enum Struktur_Selectiontype
            Projekt = 0
            Funktionen = 1
            Standort = 1
            Personal = 2
            Organisation = 2
            Zugang = 2
            Gewerk = 3
            Kontakt = 4
            Dienstleister = 4
            von_vielen_Beziehung_Eintragen = 5
        End Enum

        Public Property ConnectionString As String
            Get
                Return AktConnectionString
            End Get
            Set(ByVal value As String)
                s_ConnectionString = value
            End Set
        End Property

        Public Property Mitarbeiternr As Integer
            Get
                Return s_Mitarbeiternr
            End Get
            Set(ByVal value As Integer)
                s_Mitarbeiternr = value
            End Set
        End Property

        Friend Shared ReadOnly Property AktConnectionString As String
            Get
                If String.IsNullOrEmpty(s_ConnectionString) Then Return Global._AllgMainObjekte.Globals.sConnectionString
                Return s_ConnectionString
            End Get
        End Property

        Friend Shared ReadOnly Property AktMitarbeiternr As Integer
            Get
                Return s_Mitarbeiternr
            End Get
        End Property

        ''' <summary>Creates the object of this assembly named className, e.g. "_DataClass.db.Personal".</summary>
        Public Sub CreateNew(ByVal className As String, ByRef obj As Object)
            Dim t As Type = GetType(DataClass).Assembly.GetType(className, False, True)
            If t Is Nothing Then Throw New ArgumentException("Unbekannte Klasse: " & className)
            obj = Activator.CreateInstance(t)
        End Sub

        ''' <summary>Objektnr of the object type named Type; -1 when there is none.</summary>
        Public Function Get_Selectiontype(ByVal Type As String) As Integer
            Dim v As Object = Objekt_Nachschlagen("Bezeichnung", Type, "Objektnr")
            Return If(v Is Nothing, -1, CInt(v))
        End Function

        ''' <summary>Name (Bezeichnung) of the object type Objektnr; "" when there is none.</summary>
        Public Function Get_SelectionTypeText(ByVal Objektnr As Integer) As String
            Return If(Objekt_Nachschlagen("Objektnr", Objektnr, "Bezeichnung"), "").ToString()
        End Function

        ' Searches Globals.Objekt when Init_Comp has loaded it, else the Objekt table; names
        ' compare without case, as in SQL Server.
        Private Shared Function Objekt_Nachschlagen(ByVal spalte As String, ByVal wert As Object, ByVal ergebnis As String) As Object
            Dim dt As DataTable = Global._AllgMainObjekte.Globals.Objekt
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then dt = DBHelper.Table("SELECT Objektnr, Bezeichnung FROM Objekt")
            For Each r As DataRow In dt.Rows
                If String.Equals(r(spalte).ToString(), CStr(wert), StringComparison.OrdinalIgnoreCase) Then Return r(ergebnis)
            Next
            Return Nothing
        End Function

        ''' <summary>Keyvalue and Bezeichnung of a list table, sorted by sortColumn (names from the code only).</summary>
        Public Function Get_Stammdaten(ByVal table As String, ByVal sortColumn As String) As DataTable
            Return DBHelper.Table("SELECT Keyvalue, Bezeichnung FROM " & Bezeichner(table) & " ORDER BY " & Bezeichner(sortColumn))
        End Function

        ' Table and column names go into the SQL text, so only letters, digits and _ pass.
        Private Shared Function Bezeichner(ByVal name As String) As String
            If String.IsNullOrEmpty(name) OrElse name Like "*[!A-Za-z0-9_]*" Then Throw New ArgumentException("Ungültiger Name: " & name)
            Return name
        End Function

        Public Function Get_Aktive_Funktionsstellen() As DataTable
            Return DBHelper.Table("SELECT Keyvalue, Bezeichnung, Funktionsstelle FROM Funktionstelle WHERE Aktiv = @a ORDER BY Bezeichnung", "@a", True)
        End Function

        Public Function Get_Aktives_Personal() As DataTable
            Return DBHelper.Table("SELECT Keyvalue, Bezeichnung, TGNummer FROM Personal WHERE Aktiv = @a ORDER BY Bezeichnung", "@a", True)
        End Function

        ''' <summary>The temporary permission of the relation relationKey (no row when there is none).</summary>
        Public Function Get_Temporaer_Berechtigung(ByVal relationKey As Integer) As DataTable
            Return DBHelper.Table("SELECT Beschreibung, Unterlagen, Bearbeiter_Isi, Kontaktperson_FB, KontaktID, KontaktIDSD, termin FROM Temporaer_Berechtigung WHERE Beziehungnr = @r", "@r", relationKey)
        End Function

        ''' <summary>
        ''' Updates the temporary permission of the relation relationKey, or adds one with the
        ''' relation kind art (0 FunktionStelle, 1 Berechtigung, 2 Plattform). KontaktID and
        ''' KontaktIDSD are the combo boxes' SelectedValue (Nothing stores NULL).
        ''' </summary>
        Public Sub Update_Temporaer_Berechtigung(ByVal Beschreibung As String, ByVal Unterlagen As String, ByVal Bearbeiter_Isi As String, ByVal Kontaktperson_FB As String, ByVal termin As Date, ByVal relationKey As Integer, ByVal art As Integer, ByVal KontaktID As Object, ByVal KontaktIDSD As Object)
            Dim p As Object() = {"@b", Beschreibung, "@u", Unterlagen, "@i", Bearbeiter_Isi, "@f", Kontaktperson_FB, "@t", termin, "@r", relationKey, "@k", KontaktID, "@s", KontaktIDSD}
            If CInt(DBHelper.Scalar("SELECT COUNT(*) FROM Temporaer_Berechtigung WHERE Beziehungnr = @r", "@r", relationKey)) > 0 Then
                DBHelper.Exec("UPDATE Temporaer_Berechtigung SET Beschreibung = @b, Unterlagen = @u, Bearbeiter_Isi = @i, Kontaktperson_FB = @f, termin = @t, KontaktID = @k, KontaktIDSD = @s WHERE Beziehungnr = @r", p)
            Else
                Dim key As Integer = CInt(DBHelper.Scalar("SELECT COALESCE(MAX(Keyvalue), 0) + 1 FROM Temporaer_Berechtigung"))
                DBHelper.Exec("INSERT INTO Temporaer_Berechtigung (Keyvalue, Beziehungnr, Art, Beschreibung, Unterlagen, Bearbeiter_Isi, Kontaktperson_FB, KontaktID, KontaktIDSD, termin) VALUES (@n, @r, @a, @b, @u, @i, @f, @k, @s, @t)", p.Concat({"@n", key, "@a", art}).ToArray())
            End If
        End Sub
    End Class
End Namespace
