Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Namespace Global._DataClass
    ''' <summary>
    ''' Base of the stored-procedure classes in DB (clsObjekt, clsObjektBeziehung,
    ''' clsMeldungstexte). An instance starts with a local connection for Globals.sConnectionString,
    ''' which the subclasses open and close per call; setting cpMainConnectionProvider switches it
    ''' to the provider's open connection, which it then leaves open.
    ''' </summary>
    Public MustInherit Class clsDBInteractionBase
        Implements Global._AllgMainObjekte.DB.ICommonDBAccess, IDisposable

        Protected m_scoMainConnection As SqlConnection
        Protected m_bMainConnectionIsCreatedLocal As Boolean
        Protected m_cpMainConnectionProvider As Global._AllgMainObjekte.DB.clsConnectionProvider
        Protected m_iRowsAffected As Integer
        Protected m_iErrorCode As SqlInt32

        Public Sub New()
            m_scoMainConnection = New SqlConnection(Global._AllgMainObjekte.Globals.sConnectionString)
            m_bMainConnectionIsCreatedLocal = True
        End Sub

        Public Property cpMainConnectionProvider As Global._AllgMainObjekte.DB.clsConnectionProvider
            Get
                Return m_cpMainConnectionProvider
            End Get
            Set(ByVal value As Global._AllgMainObjekte.DB.clsConnectionProvider)
                If m_bMainConnectionIsCreatedLocal Then m_scoMainConnection.Dispose()
                m_cpMainConnectionProvider = value
                m_scoMainConnection = value.scoDBConnection
                m_bMainConnectionIsCreatedLocal = False
            End Set
        End Property

        ' A subclass overrides the operations its table offers; the others are not supported.
        Public Overridable Function Insert() As Boolean Implements Global._AllgMainObjekte.DB.ICommonDBAccess.Insert
            Throw New NotSupportedException()
        End Function

        Public Overridable Function Update() As Boolean Implements Global._AllgMainObjekte.DB.ICommonDBAccess.Update
            Throw New NotSupportedException()
        End Function

        Public Overridable Function Delete() As Boolean Implements Global._AllgMainObjekte.DB.ICommonDBAccess.Delete
            Throw New NotSupportedException()
        End Function

        Public Overridable Function SelectOne() As DataTable Implements Global._AllgMainObjekte.DB.ICommonDBAccess.SelectOne
            Throw New NotSupportedException()
        End Function

        Public Overridable Function SelectAll() As DataTable Implements Global._AllgMainObjekte.DB.ICommonDBAccess.SelectAll
            Throw New NotSupportedException()
        End Function

        ''' <summary>Disposes a local connection; the provider's stays open for others.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If m_bMainConnectionIsCreatedLocal Then m_scoMainConnection.Dispose()
        End Sub
    End Class
End Namespace
