Imports System.Data.SqlClient

Namespace DB
    ''' <summary>
    ''' Shares one SqlConnection for sConnectionString (Globals.conn). The connection is opened
    ''' when a class first asks for it and replaced when the string has changed since.
    ''' </summary>
    Public Class clsConnectionProvider
        Public Property sConnectionString As String
        Public bIsTransactionPending As Boolean
        Public stCurrentTransaction As SqlTransaction
        Private m_scoConnection As SqlConnection
        ' The string the connection was made with: SqlConnection.ConnectionString drops the
        ' password once open, so it cannot be compared.
        Private m_sOpenedWith As String

        ''' <summary>The open connection for the current sConnectionString.</summary>
        Friend ReadOnly Property scoDBConnection As SqlConnection
            Get
                If m_scoConnection IsNot Nothing AndAlso m_sOpenedWith <> sConnectionString Then
                    m_scoConnection.Dispose()
                    m_scoConnection = Nothing
                End If
                If m_scoConnection Is Nothing Then
                    m_scoConnection = New SqlConnection(sConnectionString)
                    m_sOpenedWith = sConnectionString
                End If
                If m_scoConnection.State <> ConnectionState.Open Then
                    m_scoConnection.Close()
                    m_scoConnection.Open()
                End If
                Return m_scoConnection
            End Get
        End Property
    End Class
End Namespace
