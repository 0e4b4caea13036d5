' Maps one row of an object-relation record onto a class whose fields mirror its columns, and
' moves it to and from SQL Server through five stored procedures. Insert, Update, Delete and
' SelectOne all send the field values as parameters, while SelectOne also copies the first
' returned row back into those same fields. Every method shares one connection pattern. It opens
' and closes the connection itself only when the base class marks it as locally created. Otherwise
' it joins the provider's pending transaction. Each procedure reports a status through an output
' parameter, and any non-zero value is turned into an exception.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

#End Region ' Imports

#Region "clsObjektBeziehung"


Namespace DB


''' <summary>
''' Holds one record in nullable SqlTypes fields, so a column that is missing or NULL stays distinct
''' from zero, False or an empty string. Callers usually set iObjekt_BeziehungNr before calling
''' Delete or SelectOne, because that is the only value those two procedures receive.
''' </summary>
Public Class clsObjektBeziehung
Inherits _DataClass.clsDBInteractionBase


#Region "Insert"

    ''' <summary>
    ''' Sends every field of the current instance to the insert procedure and returns True only when
    ''' the procedure reports status 0. The key is passed in as an input parameter and nothing is
    ''' read back into it, so the caller must set iObjekt_BeziehungNr before calling.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim oCmd As SqlCommand = New SqlCommand

        oCmd.CommandText = "dbo.[pr_ObjektBeziehung_Insert]"
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.Connection = m_scoMainConnection

        Try

            ' The isNullable flag is False only for the key parameter. Source column and row
            ' version do not matter here, because the command is run directly and not through a
            ' DataAdapter update.
            oCmd.Parameters.Add(New SqlParameter("@iObjekt_BeziehungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iObjekt_BeziehungNr))
            oCmd.Parameters.Add(New SqlParameter("@iObjekt1", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iObjekt1))
            oCmd.Parameters.Add(New SqlParameter("@iObjekt2", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iObjekt2))
            oCmd.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
            oCmd.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
            oCmd.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
            oCmd.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))
            ' With Size 255, ADO.NET truncates longer values before sending them, so a
            ' 300-character name reaches the procedure as its first 255 characters.
            oCmd.Parameters.Add(New SqlParameter("@sObjektname", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sObjektname))
            oCmd.Parameters.Add(New SqlParameter("@bKey_Umdrehen", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bKey_Umdrehen))
            ' The status comes back through this output parameter. Whatever is in m_iErrorCode
            ' before the call is replaced by the procedure's value after execution.
            oCmd.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))


            ' A locally created connection is opened here and closed in Finally. A provider-owned
            ' connection is not opened here, so it must already be open, or ExecuteNonQuery
            ' throws.
            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                ' A command on a connection that has a pending transaction must be given that
                ' transaction, or SqlClient refuses to run it. This is how the insert takes part
                ' in the caller's unit of work.
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    oCmd.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            ' The affected-row count is stored for the base class. It is not checked here, so zero
            ' affected rows still returns True when the status is 0.
            m_iRowsAffected = oCmd.ExecuteNonQuery()
            Me.m_iErrorCode = New SqlInt32(CType(oCmd.Parameters("@iErrorCode").Value, SqlInt32))

            ' This exception is thrown inside the Try block, so the Catch below wraps it. The
            ' caller sees the generic method message, with the procedure's error code in
            ' InnerException.
            If Me.m_iErrorCode.Equals(New SqlInt32(0)) = False Then
                Throw New Exception("Stored Procedure 'pr_ObjektBeziehung_Insert' reported the ErrorCode: " & m_iErrorCode.ToString)
            End If

            Return True

        Catch ex As Exception
            ' Every failure is rewrapped, including SqlException and the status error above.
            ' Callers must therefore inspect InnerException to tell them apart.
            Throw New Exception("clsObjektBeziehung::Insert::Error occured.", ex)
        Finally
            ' Finally runs after Return or Throw. A local connection is always closed, while a
            ' provider's connection is left open for its owner to commit or roll back.
            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If
            oCmd.Dispose()
        End Try

    End Function

#End Region ' Insert

#Region "Update"

    ''' <summary>
    ''' Works like Insert, but calls the update procedure with the same full parameter set. Fields
    ''' that were never loaded or set are still Null and reach the procedure as NULL. Calling
    ''' SelectOne first keeps the unchanged columns intact.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim oCmd As SqlCommand = New SqlCommand

        oCmd.CommandText = "dbo.[pr_ObjektBeziehung_Update]"
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.Connection = m_scoMainConnection

        Try

            ' The key parameter identifies the row to update. It is the same non-nullable key used
            ' by Delete and SelectOne.
            oCmd.Parameters.Add(New SqlParameter("@iObjekt_BeziehungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iObjekt_BeziehungNr))
            oCmd.Parameters.Add(New SqlParameter("@iObjekt1", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iObjekt1))
            oCmd.Parameters.Add(New SqlParameter("@iObjekt2", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iObjekt2))
            oCmd.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bAktiv))
            oCmd.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daErstellt_am))
            oCmd.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_daMutiert_am))
            oCmd.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, m_iMutierer))
            oCmd.Parameters.Add(New SqlParameter("@sObjektname", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_sObjektname))
            oCmd.Parameters.Add(New SqlParameter("@bKey_Umdrehen", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, m_bKey_Umdrehen))
            oCmd.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))


            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    oCmd.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            m_iRowsAffected = oCmd.ExecuteNonQuery()
            Me.m_iErrorCode = New SqlInt32(CType(oCmd.Parameters("@iErrorCode").Value, SqlInt32))

            If Me.m_iErrorCode.Equals(New SqlInt32(0)) = False Then
                Throw New Exception("Stored Procedure 'pr_ObjektBeziehung_Update' reported the ErrorCode: " & m_iErrorCode.ToString)
            End If

            Return True

        Catch ex As Exception
            Throw New Exception("clsObjektBeziehung::Update::Error occured.", ex)
        Finally
            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If
            oCmd.Dispose()
        End Try

    End Function

#End Region ' Update

#Region "Delete"

    ''' <summary>
    ''' Deletes by key alone, so only iObjekt_BeziehungNr needs a value. The other fields keep their
    ''' contents after the call.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim oCmd As SqlCommand = New SqlCommand

        oCmd.CommandText = "dbo.[pr_ObjektBeziehung_Delete]"
        oCmd.CommandType = CommandType.StoredProcedure
        oCmd.Connection = m_scoMainConnection

        Try

            ' If this field is still Null, NULL is sent even though the parameter is marked
            ' non-nullable. How that case is handled depends on the procedure.
            oCmd.Parameters.Add(New SqlParameter("@iObjekt_BeziehungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iObjekt_BeziehungNr))
            oCmd.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))


            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    oCmd.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            m_iRowsAffected = oCmd.ExecuteNonQuery()
            Me.m_iErrorCode = New SqlInt32(CType(oCmd.Parameters("@iErrorCode").Value, SqlInt32))

            If Me.m_iErrorCode.Equals(New SqlInt32(0)) = False Then
                Throw New Exception("Stored Procedure 'pr_ObjektBeziehung_Delete' reported the ErrorCode: " & m_iErrorCode.ToString)
            End If

            Return True

        Catch ex As Exception
            Throw New Exception("clsObjektBeziehung::Delete::Error occured.", ex)
        Finally
            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If
            oCmd.Dispose()
        End Try

    End Function

#End Region ' Delete

#Region "SelectOne"

    ''' <summary>
    ''' Loads the row for the current key into a new table and copies the table's first row into the
    ''' fields. If no row is found, it returns an empty table and leaves every field unchanged.
    ''' </summary>
    Public Overrides Function SelectOne() As DataTable
        Dim oCmd As SqlCommand = New SqlCommand
        oCmd.CommandText = "dbo.[pr_ObjektBeziehung_SelectOne]"
        oCmd.CommandType = CommandType.StoredProcedure


        Dim oDataTable As DataTable = New DataTable("ObjektBeziehung")
        ' The adapter runs oCmd itself, so the connection and transaction set on oCmd below also
        ' apply to Fill.
        Dim oDataAdapter As SqlDataAdapter = New SqlDataAdapter(oCmd)
        oCmd.Connection = m_scoMainConnection

        Try

            ' As with Delete, only the key is sent, so it must be set before calling.
            oCmd.Parameters.Add(New SqlParameter("@iObjekt_BeziehungNr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, m_iObjekt_BeziehungNr))
            oCmd.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    oCmd.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            ' Fill closes its data reader before returning, so the output parameter is populated
            ' by the time it is read on the next line.
            oDataAdapter.Fill(oDataTable)
            Me.m_iErrorCode = New SqlInt32(CType(oCmd.Parameters("@iErrorCode").Value, SqlInt32))

            If Me.m_iErrorCode.Equals(New SqlInt32(0)) = False Then
                Throw New Exception("Stored Procedure 'pr_ObjektBeziehung_SelectOne' reported the ErrorCode: " & m_iErrorCode.ToString)
            End If

            ' Only row 0 is copied. If the procedure returned several rows, the rest stay only in
            ' the returned table.
            If oDataTable.Rows.Count > 0 Then

                ' The key column is cast without a DBNull check, so a NULL key in the result would
                ' raise an invalid-cast exception, which the Catch then wraps. The Int32 is
                ' widened to SqlInt32 implicitly.
                m_iObjekt_BeziehungNr = CType(oDataTable.Rows(0)("Objekt_BeziehungNr"), Int32)

                ' Each nullable column follows the same pattern. DBNull becomes the SqlType's
                ' Null, and anything else is cast to the matching CLR type. For example, an Aktiv
                ' value of 1 arrives as True, and a NULL Mutierer becomes SqlInt32.Null.
                If oDataTable.Rows(0)("Objekt1") Is DBNull.Value Then
                    m_iObjekt1 = SqlInt32.Null
                Else
                    m_iObjekt1 = CType(oDataTable.Rows(0)("Objekt1"), Int32)
                End If

                If oDataTable.Rows(0)("Objekt2") Is DBNull.Value Then
                    m_iObjekt2 = SqlInt32.Null
                Else
                    m_iObjekt2 = CType(oDataTable.Rows(0)("Objekt2"), Int32)
                End If

                If oDataTable.Rows(0)("Aktiv") Is DBNull.Value Then
                    m_bAktiv = SqlBoolean.Null
                Else
                    m_bAktiv = CType(oDataTable.Rows(0)("Aktiv"), Boolean)
                End If

                If oDataTable.Rows(0)("Erstellt_am") Is DBNull.Value Then
                    m_daErstellt_am = SqlDateTime.Null
                Else
                    m_daErstellt_am = CType(oDataTable.Rows(0)("Erstellt_am"), DateTime)
                End If

                If oDataTable.Rows(0)("Mutiert_am") Is DBNull.Value Then
                    m_daMutiert_am = SqlDateTime.Null
                Else
                    m_daMutiert_am = CType(oDataTable.Rows(0)("Mutiert_am"), DateTime)
                End If

                If oDataTable.Rows(0)("Mutierer") Is DBNull.Value Then
                    m_iMutierer = SqlInt32.Null
                Else
                    m_iMutierer = CType(oDataTable.Rows(0)("Mutierer"), Int32)
                End If

                If oDataTable.Rows(0)("Objektname") Is DBNull.Value Then
                    m_sObjektname = SqlString.Null
                Else
                    m_sObjektname = CType(oDataTable.Rows(0)("Objektname"), String)
                End If

                If oDataTable.Rows(0)("Key_Umdrehen") Is DBNull.Value Then
                    m_bKey_Umdrehen = SqlBoolean.Null
                Else
                    m_bKey_Umdrehen = CType(oDataTable.Rows(0)("Key_Umdrehen"), Boolean)
                End If

            End If

            ' The table is returned even when it is empty. Callers check Rows.Count to see whether
            ' the key was found.
            Return oDataTable

        Catch ex As Exception
            Throw New Exception("clsObjektBeziehung::SelectOne::Error occured.", ex)
        Finally
            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If

            oCmd.Dispose()
            oDataAdapter.Dispose()
        End Try
    End Function

#End Region ' SelectOne

#Region "SelectAll"

    ''' <summary>
    ''' Returns every row from the select-all procedure as a table and does not change any field of
    ''' this instance.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim oCmd As SqlCommand = New SqlCommand
        oCmd.CommandText = "dbo.[pr_ObjektBeziehung_SelectAll]"
        oCmd.CommandType = CommandType.StoredProcedure


        Dim oDataTable As DataTable = New DataTable("ObjektBeziehung")
        Dim oDataAdapter As SqlDataAdapter = New SqlDataAdapter(oCmd)
        oCmd.Connection = m_scoMainConnection

        Try

            ' The status parameter is the only parameter sent. A non-zero status discards the
            ' filled table and raises an exception.
            oCmd.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, m_iErrorCode))

            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Open()
            Else
                If m_cpMainConnectionProvider.bIsTransactionPending = True Then
                    oCmd.Transaction = m_cpMainConnectionProvider.stCurrentTransaction
                End If
            End If

            oDataAdapter.Fill(oDataTable)
            Me.m_iErrorCode = New SqlInt32(CType(oCmd.Parameters("@iErrorCode").Value, SqlInt32))

            If Me.m_iErrorCode.Equals(New SqlInt32(0)) = False Then
                Throw New Exception("Stored Procedure 'pr_ObjektBeziehung_SelectAll' reported the ErrorCode: " & m_iErrorCode.ToString)
            End If

            ' The Finally block still disposes the command and adapter, but the returned DataTable
            ' stays usable.
            Return oDataTable

        Catch ex As Exception
            Throw New Exception("clsObjektBeziehung::SelectAll::Error occured.", ex)
        Finally
            If m_bMainConnectionIsCreatedLocal = True Then
                m_scoMainConnection.Close()
            End If

            oCmd.Dispose()
            oDataAdapter.Dispose()
        End Try
    End Function

#End Region ' SelectAll

#Region "Properties"

    ''' <summary>
    ''' These fields are SqlTypes structures whose default value is Null. Until a setter or
    ''' SelectOne assigns them, IsNull is True, and Insert or Update sends them as database NULL.
    ''' </summary>
    Private m_bAktiv As SqlBoolean
    Private m_bKey_Umdrehen As SqlBoolean
    Private m_daMutiert_am As SqlDateTime
    Private m_daErstellt_am As SqlDateTime
    Private m_iMutierer As SqlInt32
    Private m_iObjekt_BeziehungNr As SqlInt32
    Private m_iObjekt2 As SqlInt32
    Private m_iObjekt1 As SqlInt32
    Private m_sObjektname As SqlString

    ''' <summary>
    ''' This is the only property that guards its value. A Null key is rejected so that the
    ''' key-based procedures always receive a concrete number through this path.
    ''' </summary>
    Public Property iObjekt_BeziehungNr() As SqlInt32
        Get
            Return m_iObjekt_BeziehungNr
        End Get
        Set(Value As SqlInt32)
            ' A Null value raises ArgumentOutOfRangeException and leaves the previous key in
            ' place.
            If Value.IsNull = True Then
                Throw New ArgumentOutOfRangeException("iObjekt_BeziehungNr", "iObjekt_BeziehungNr can't be NULL")
            Else
                m_iObjekt_BeziehungNr = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' This setter and all the setters below accept Null without checks. The procedures then
    ''' receive NULL for those columns.
    ''' </summary>
    Public Property iObjekt1() As SqlInt32
        Get
            Return m_iObjekt1
        End Get
        Set
            m_iObjekt1 = Value
        End Set

    End Property


    Public Property iObjekt2() As SqlInt32
        Get
            Return m_iObjekt2
        End Get
        Set
            m_iObjekt2 = Value
        End Set

    End Property


    Public Property bAktiv() As SqlBoolean
        Get
            Return m_bAktiv
        End Get
        Set
            m_bAktiv = Value
        End Set

    End Property


    Public Property daErstellt_am() As SqlDateTime
        Get
            Return m_daErstellt_am
        End Get
        Set
            m_daErstellt_am = Value
        End Set

    End Property


    Public Property daMutiert_am() As SqlDateTime
        Get
            Return m_daMutiert_am
        End Get
        Set
            m_daMutiert_am = Value
        End Set

    End Property


    Public Property iMutierer() As SqlInt32
        Get
            Return m_iMutierer
        End Get
        Set
            m_iMutierer = Value
        End Set

    End Property


    Public Property sObjektname() As SqlString
        Get
            Return m_sObjektname
        End Get
        Set
            m_sObjektname = Value
        End Set

    End Property


    ''' <summary>
    ''' This field is a SqlBoolean flag that is sent to and read from the Key_Umdrehen column
    ''' unchanged. This class does not act on its value.
    ''' </summary>
    Public Property bKey_Umdrehen() As SqlBoolean
        Get
            Return m_bKey_Umdrehen
        End Get
        Set
            m_bKey_Umdrehen = Value
        End Set

    End Property

#End Region ' Properties

End Class


End Namespace

#End Region ' clsObjektBeziehung
