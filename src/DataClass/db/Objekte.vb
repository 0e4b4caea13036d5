Imports System.Data.SqlTypes

Namespace Global._DataClass.db
    ' The object types and relations of the object database; each class works on the table of
    ' its name (see Datensatz).

    Public Class Berechtigung
        Inherits VerwaltungsObjekt
    End Class

    ''' <summary>
    ''' Adds nothing to VerwaltungsObjekt, as do Berechtigung and Server; only the class name sets
    ''' it apart.
    ''' </summary>
    Public Class Plattform
        Inherits VerwaltungsObjekt
    End Class

    Public Class Server
        Inherits VerwaltungsObjekt
    End Class

    ''' <summary>
    ''' Unlike the VerwaltungsObjekt types, this class carries its own columns. Being SqlString,
    ''' each one can hold a database NULL (SqlString.Null), which an empty string does not stand
    ''' for.
    ''' </summary>
    Public Class Funktionstelle
        Inherits DBObjekt
        Public Property sFunktionsstelle As SqlString
        Public Property sFunktionsnummer As SqlString
    End Class

    Public Class Personal
        Inherits DBObjekt
        Public Property sname As SqlString
        Public Property stgnummer As SqlString
        Public Property snextcontroldate As SqlString
        Public Property semail As SqlString
        Public Property sverantwTKBma As SqlString
        Public Property sHauptnutzer As SqlString
    End Class

    ''' <summary>
    ''' The three relation classes add nothing to BeziehungObjekt; each differs from the others by
    ''' its name alone.
    ''' </summary>
    Public Class Personal_FunktionStelle
        Inherits BeziehungObjekt
    End Class

    Public Class Personal_Berechtigung
        Inherits BeziehungObjekt
    End Class

    Public Class Personal_Plattform
        Inherits BeziehungObjekt
    End Class
End Namespace
