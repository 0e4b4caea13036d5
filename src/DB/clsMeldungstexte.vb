Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Namespace DB
    ''' <summary>
    ''' The stored message texts for Utils.MyMessage: columns Meldungstextnr, Titel, Meldungstext.
    ''' Only SelectAll is offered; the other ICommonDBAccess members are those of the base.
    ''' </summary>
    Public Class clsMeldungstexte
        Inherits _DataClass.clsDBInteractionBase

        ''' <summary>
        ''' 	Selects all message texts.
        '''		Stored Procedure which is used: 'pr_Meldungstexte_SelectAll'
        ''' Returns: the DataTable, else an exception will raise
        ''' </summary>
        Public Overrides Function SelectAll() As DataTable

            Dim scmCommand As New SqlCommand("dbo.[pr_Meldungstexte_SelectAll]", Me.m_scoMainConnection)
            scmCommand.CommandType = CommandType.StoredProcedure
            Dim dt As New DataTable("Meldungstexte")
            Dim oSELECTAdapter As New SqlDataAdapter(scmCommand)

            Try
                scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, Me.m_iErrorCode))

                ' As in clsObjekt: a local connection is opened here, a provider connection is
                ' open already and joins its pending transaction.
                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Open()
                ElseIf Me.m_cpMainConnectionProvider.bIsTransactionPending Then
                    scmCommand.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
                End If

                oSELECTAdapter.Fill(dt)

                Me.m_iErrorCode = CType(CType(scmCommand.Parameters("@iErrorCode").Value, SqlInt32), Integer)

                If Not Me.m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Meldungstexte_SelectAll' reported the ErrorCode: " & m_iErrorCode.ToString())
                End If
                Return dt

            Catch ex As Exception
                Throw New Exception("clsMeldungstexte::SelectAll::Error occured.", ex)

            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Close()
                End If
                scmCommand.Dispose()
                oSELECTAdapter.Dispose()
            End Try
        End Function

    End Class
End Namespace
