Imports System.Data.SqlTypes
Imports System.Reflection

Namespace Global._DataClass.db
    ''' <summary>
    ''' One row of a table named like the class (Personal, Personal_FunktionStelle, ...), key
    ''' column Keyvalue. Every SqlTypes property (public or protected) is a column: its name
    ''' without the type prefix (s, i, b, da) is the column name, e.g. sbezeichnung = Bezeichnung,
    ''' daerstellt_am = Erstellt_am. Each call runs its SQL at once on a connection of its own.
    ''' </summary>
    Public MustInherit Class Datensatz
        Implements IDisposable

        Protected m_iKeyValue As Integer
        Public Property sbeschreibung As SqlString
        Public Property isequenz As SqlInt32
        Public Property baktiv As SqlBoolean
        Public Property daerstellt_am As SqlDateTime
        Public Property damutiert_am As SqlDateTime
        Protected Property iMutierer As SqlInt32

        Public Sub New()
            Reset()
        End Sub

        Protected ReadOnly Property Tabelle As String
            Get
                Return Me.GetType().Name
            End Get
        End Property

        ''' <summary>The rows whose largest Keyvalue Add_New counts on: this table's.</summary>
        Protected Overridable ReadOnly Property Schluesselquelle As String
            Get
                Return Tabelle
            End Get
        End Property

        Private Function Felder() As PropertyInfo()
            Return Me.GetType().GetProperties(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Where(Function(p) p.PropertyType.Namespace = "System.Data.SqlTypes").ToArray()
        End Function

        Private Shared Function Spalte(ByVal p As PropertyInfo) As String
            Return p.Name.Substring(If(p.PropertyType Is GetType(SqlDateTime), 2, 1))
        End Function

        ' The field value for a column value; DBNull gives the value of an empty record: "", 0,
        ' False, no date.
        Private Shared Function Wert(ByVal t As Type, ByVal v As Object) As Object
            Dim leer As Boolean = IsDBNull(v)
            If t Is GetType(SqlString) Then Return New SqlString(If(leer, "", CStr(v)))
            If t Is GetType(SqlInt32) Then Return New SqlInt32(If(leer, 0, CInt(v)))
            If t Is GetType(SqlBoolean) Then Return New SqlBoolean(Not leer AndAlso CBool(v))
            Return If(leer, SqlDateTime.Null, New SqlDateTime(CDate(v)))
        End Function

        ''' <summary>Sets every field to the value of an empty record (key 0, iparentid 0).</summary>
        Protected Overridable Sub Reset()
            m_iKeyValue = 0
            For Each p As PropertyInfo In Felder()
                p.SetValue(Me, Wert(p.PropertyType, DBNull.Value))
            Next
        End Sub

        ''' <summary>Loads the row key; for a key without a row the fields stay empty, nothing throws.</summary>
        Public Sub Get_Data(ByVal key As Integer)
            Reset()
            m_iKeyValue = key
            Dim f As PropertyInfo() = Felder()
            Dim dt As DataTable = DBHelper.Table("SELECT " & String.Join(", ", f.Select(AddressOf Spalte)) & " FROM " & Tabelle & " WHERE Keyvalue = @Keyvalue", "@Keyvalue", key)
            If dt.Rows.Count = 0 Then Return
            For Each p As PropertyInfo In f
                If Not IsDBNull(dt.Rows(0)(Spalte(p))) Then p.SetValue(Me, Wert(p.PropertyType, dt.Rows(0)(Spalte(p))))
            Next
        End Sub

        ' The fields as parameters named @Column, and @Keyvalue.
        Private Function Parameter() As Object()
            Dim l As New List(Of Object) From {"@Keyvalue", m_iKeyValue}
            For Each p As PropertyInfo In Felder()
                l.Add("@" & Spalte(p))
                l.Add(p.GetValue(Me))
            Next
            Return l.ToArray()
        End Function

        ''' <summary>
        ''' Inserts a new active row at once (key max+1, created and changed now by
        ''' DataClass.Mitarbeiternr, other fields empty), keeps it loaded and returns its key.
        ''' </summary>
        Public Overridable Function Add_New() As Integer
            Reset()
            baktiv = SqlBoolean.True
            daerstellt_am = DateTime.Now
            damutiert_am = daerstellt_am
            iMutierer = DataClass.AktMitarbeiternr
            m_iKeyValue = CInt(DBHelper.Scalar("SELECT COALESCE(MAX(Keyvalue), 0) + 1 FROM " & Schluesselquelle))
            Dim s As String() = Felder().Select(AddressOf Spalte).ToArray()
            DBHelper.Exec("INSERT INTO " & Tabelle & " (Keyvalue, " & String.Join(", ", s) & ") VALUES (@Keyvalue, @" & String.Join(", @", s) & ")", Parameter())
            Return m_iKeyValue
        End Function

        ''' <summary>Writes every field to the loaded row, changed now by DataClass.Mitarbeiternr.</summary>
        Public Sub Save_Data()
            damutiert_am = DateTime.Now
            iMutierer = DataClass.AktMitarbeiternr
            DBHelper.Exec("UPDATE " & Tabelle & " SET " & String.Join(", ", Felder().Select(Function(p) Spalte(p) & " = @" & Spalte(p))) & " WHERE Keyvalue = @Keyvalue", Parameter())
        End Sub

        Public Sub Delete_Data()
            DBHelper.Exec("DELETE FROM " & Tabelle & " WHERE Keyvalue = @Keyvalue", "@Keyvalue", m_iKeyValue)
        End Sub

        ''' <summary>Writes one column of the loaded row at once.</summary>
        Protected Sub Spalte_Schreiben(ByVal spalte As String, ByVal wert As Object)
            DBHelper.Exec("UPDATE " & Tabelle & " SET " & spalte & " = @Wert WHERE Keyvalue = @Keyvalue", "@Wert", wert, "@Keyvalue", m_iKeyValue)
        End Sub

        Public Function Get_KeyValue() As Integer
            Return m_iKeyValue
        End Function

        ''' <summary>Bezeichnung of the Personal row of the last changer; "" when there is none.</summary>
        Public ReadOnly Property MutiererText As String
            Get
                Return If(DBHelper.Scalar("SELECT Bezeichnung FROM Personal WHERE Keyvalue = @k", "@k", iMutierer), "").ToString()
            End Get
        End Property

        ''' <summary>Nothing to release: no connection outlives a call. The key stays readable.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The common columns of the object tables.</summary>
    Public MustInherit Class DBObjekt
        Inherits Datensatz
        Public Property iparentid As SqlInt32
        Public Property sbezeichnung As SqlString
        Public Property iCID As SqlInt32
    End Class

    ''' <summary>
    ''' Objects with administration values (Berechtigung, Plattform, Server): -1 is unset. The
    ''' setters write at once, as Sync_Beziehungen saves nothing after them.
    ''' </summary>
    Public MustInherit Class VerwaltungsObjekt
        Inherits DBObjekt
        Protected Property iVerwaltungMit As SqlInt32
        Protected Property iVerwaltungDurch As SqlInt32
        Protected Property iDateneigentuemer As SqlInt32

        Protected Overrides Sub Reset()
            MyBase.Reset()
            iVerwaltungMit = -1
            iVerwaltungDurch = -1
            iDateneigentuemer = -1
        End Sub

        Public Function Get_Verwaltung_Mit() As Integer
            Return iVerwaltungMit.Value
        End Function

        Public Function Get_Verwaltung_Durch() As Integer
            Return iVerwaltungDurch.Value
        End Function

        Public Function Get_Dateneigentuemer() As Integer
            Return iDateneigentuemer.Value
        End Function

        ' value is a combo box's SelectedValue, Nothing when none is selected (stored as -1);
        ' alt is the value it replaces, not needed as the row is addressed by its key.
        Private Shared Function Nr(ByVal value As Object) As Integer
            Return If(value Is Nothing OrElse IsDBNull(value), -1, CInt(value))
        End Function

        Public Sub Set_Verwaltung_Mit(ByVal value As Object, ByVal alt As Integer)
            iVerwaltungMit = Nr(value)
            Spalte_Schreiben("VerwaltungMit", iVerwaltungMit)
        End Sub

        Public Sub Set_Verwaltung_Durch(ByVal value As Object, ByVal alt As Integer)
            iVerwaltungDurch = Nr(value)
            Spalte_Schreiben("VerwaltungDurch", iVerwaltungDurch)
        End Sub

        Public Sub Set_Dateneigentuemer(ByVal value As Object, ByVal alt As Integer)
            iDateneigentuemer = Nr(value)
            Spalte_Schreiben("Dateneigentuemer", iDateneigentuemer)
        End Sub

        ''' <summary>One row (no row for an unknown key): VerwaltungMit, VerwaltungDurch, Dateneigentuemer.</summary>
        Public Function Get_ParentValues(ByVal parentId As Integer) As DataTable
            Return DBHelper.Table("SELECT COALESCE(VerwaltungMit, -1) AS VerwaltungMit, COALESCE(VerwaltungDurch, -1) AS VerwaltungDurch, COALESCE(Dateneigentuemer, -1) AS Dateneigentuemer FROM " & Tabelle & " WHERE Keyvalue = @k", "@k", parentId)
        End Function
    End Class

    ''' <summary>A relation row: ObjektNr1 and ObjektNr2 are the keys of the related objects.</summary>
    Public MustInherit Class BeziehungObjekt
        Inherits Datensatz
        Protected Property iObjektNr1 As SqlInt32
        Protected Property iObjektNr2 As SqlInt32
        Public Property ibeziehungstypnr As SqlInt32

        ''' <summary>
        ''' One key sequence over every relation table and the relation keys that temporary
        ''' permissions still name: a temporary permission, found by the relation key alone,
        ''' belongs to exactly one relation, even after its relation was deleted.
        ''' </summary>
        Protected Overrides ReadOnly Property Schluesselquelle As String
            Get
                Return "(" & String.Join(" UNION ALL ", GetType(BeziehungObjekt).Assembly.GetTypes().Where(Function(t) t.IsSubclassOf(GetType(BeziehungObjekt))).Select(Function(t) "SELECT Keyvalue FROM " & t.Name)) & " UNION ALL SELECT Beziehungnr FROM Temporaer_Berechtigung) AS Beziehungen"
            End Get
        End Property

        ''' <summary>Sets the field only; save_data writes it.</summary>
        Public Sub Set_ObjektNr1(ByVal value As Integer)
            iObjektNr1 = value
        End Sub

        Public Sub Set_ObjektNr2(ByVal value As Integer)
            iObjektNr2 = value
        End Sub
    End Class
End Namespace
