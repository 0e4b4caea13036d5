' Maps one row of the Objekt table onto private fields and moves it to and from SQL Server through
' five stored procedures. Insert, Update, Delete, SelectOne and SelectAll each build a SqlCommand
' on the inherited m_scoMainConnection, add input parameters taken from the fields plus an
' @iErrorCode output parameter, run the procedure, and throw if that code is not zero. All five
' share the same connection rule: when m_bMainConnectionIsCreatedLocal is set they open and close
' the connection around the call; otherwise they join the provider's pending transaction, if there
' is one, and leave the connection as it is. SelectOne copies the first returned row back into the
' fields, so a caller sets iObjektnr, calls SelectOne, then reads the properties; Insert and
' Update send every field exactly as it is currently set.
Imports _DataClass
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports _MyBeziehungen

Namespace DB
    ''' <summary>
    ''' Overrides the data-access members of clsDBInteractionBase and relies on its connection,
    ''' provider, flag, error-code and row-count members, which every method here reads or writes.
    ''' </summary>
    Public Class clsObjekt

        Inherits clsDBInteractionBase

#Region "Class 'clsObjekt' Methods"

        ''' <summary>
        '''	Inserts a new MainObjekte to the database.
        ''' 
        '''		Stored Procedure which is used: 'pr_Objekt_Insert'
        '''
        '''	<b>Note</b>: This table has some Fields where nothing can't be inserted. The table has one Primary Key (not an Identity) which you must set before you can insert a record. 
        '''
        '''	The Following Fields can't be NULL, so them Value must be set before you can use it
        '''			- 'iObjektnr' Type: System.Data.SqlTypes.SqlInt32
        ''' 
        ''' Returns: TRUE if successfully completed, else an exception will raise
        ''' </summary>
        Public Overrides Function Insert() As Boolean

            ' Created before the Try so that the Finally block can always dispose it, even when
            ' adding parameters or opening the connection fails.
            Dim scmCommand As New SqlCommand

            scmCommand.CommandText = "dbo.[pr_Objekt_Insert]"
            scmCommand.CommandType = CommandType.StoredProcedure
            scmCommand.Connection = Me.m_scoMainConnection

            Try
                ' The arguments are name, type, size, direction, nullability, precision, scale,
                ' source column, row version and value. With an empty source column the row
                ' version has no effect, so the value argument is what reaches the procedure. The
                ' key is marked not nullable and carries the field as currently set.
                scmCommand.Parameters.Add(New SqlParameter("@iObjektnr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, Me.m_iObjektnr))
                ' For a VarChar input with an explicit size of 255, SqlClient sends at most 255
                ' characters, so a longer value is cut before it reaches the procedure.
                scmCommand.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sBezeichnung))
                scmCommand.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sBeschreibung))
                ' The SqlBoolean field passes straight through; a Null field goes to the procedure
                ' as a database NULL.
                scmCommand.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_bAktiv))
                scmCommand.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_daErstellt_am))
                scmCommand.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_daMutiert_am))
                scmCommand.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, Me.m_iMutierer))
                scmCommand.Parameters.Add(New SqlParameter("@sDBOBject", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sDBOBject))
                scmCommand.Parameters.Add(New SqlParameter("@sStored_Proc_Beziehungen", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sStored_Proc_Beziehungen))
                scmCommand.Parameters.Add(New SqlParameter("@sStandardauswertung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sStandardauswertung))
                scmCommand.Parameters.Add(New SqlParameter("@sParameter", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sParameter))
                scmCommand.Parameters.Add(New SqlParameter("@sParamObject", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sParamObject))
                ' Declared as output, so the value passed here is not sent to the server; the
                ' procedure fills it in and it is read back after execution.
                scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, Me.m_iErrorCode))

                ' A locally created connection is opened here and closed in Finally. A
                ' provider-owned connection is expected to be open already and is not touched.
                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Open()
                Else
                    ' SqlClient refuses to run a command on a connection with a pending local
                    ' transaction unless the command carries that transaction, so the provider's
                    ' current transaction is attached whenever one is active.
                    If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmCommand.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If

                ' The row count is stored for callers but does not decide success. For example, if
                ' the procedure inserts nothing yet returns error code 0, the method still returns
                ' True.
                Me.m_iRowsAffected = scmCommand.ExecuteNonQuery()

                ' Reads the procedure's output code back from the parameter collection and
                ' converts it to Integer before storing it in the inherited field.
                Me.m_iErrorCode = CType(CType(scmCommand.Parameters("@iErrorCode").Value, SqlInt32), Integer)

                ' Any nonzero code counts as failure. A code of 5 produces "…reported the
                ' ErrorCode: 5". Because this throw sits inside the Try, it is caught below and
                ' ends up as the InnerException.
                If Not Me.m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Objekt_Insert' reported the ErrorCode: " & m_iErrorCode.ToString())
                Else
                    Return True
                End If

            Catch ex As Exception
                ' Every failure, whether from SqlClient, from a conversion or from the error-code
                ' check above, leaves as a new Exception. The original exception is kept as
                ' InnerException.
                Throw New Exception("clsObjekt::Insert::Error occured.", ex)

            Finally
                ' Only a connection this object opened is closed. A provider-owned connection
                ' stays open for the provider's other commands and its transaction.
                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Close()
                End If
                scmCommand.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' 	Updates a MainObjekte inside the database.
        ''' 	
        '''		Stored Procedure which is used: 'pr_Objekt_Update'
        '''		
        '''	<b>Note</b>: You must set at least one field other than the primary key field(s), otherwise an exception will be thrown. The table has one Primary Key (not an Identity) which you must set before you can update a record.
        '''		
        '''	The Following Fields can't be NULL, so them Value must be set before you can use it
        '''			- 'iObjektnr' Type: System.Data.SqlTypes.SqlInt32
        ''' 
        ''' Returns: TRUE if successfully completed, else an exception will raise
        ''' </summary>
        Public Overrides Function Update() As Boolean

            Dim scmCommand As New SqlCommand

            ' Follows the same sequence as Insert; only the procedure name and the error text
            ' differ.
            scmCommand.CommandText = "dbo.[pr_Objekt_Update]"
            scmCommand.CommandType = CommandType.StoredProcedure
            scmCommand.Connection = Me.m_scoMainConnection

            Try
                ' Sends the same thirteen parameters, in the same order, as Insert. The key
                ' selects the row and all other fields are sent as new values, Null ones included.
                scmCommand.Parameters.Add(New SqlParameter("@iObjektnr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, Me.m_iObjektnr))
                scmCommand.Parameters.Add(New SqlParameter("@sBezeichnung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sBezeichnung))
                scmCommand.Parameters.Add(New SqlParameter("@sBeschreibung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sBeschreibung))
                scmCommand.Parameters.Add(New SqlParameter("@bAktiv", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_bAktiv))
                scmCommand.Parameters.Add(New SqlParameter("@daErstellt_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_daErstellt_am))
                scmCommand.Parameters.Add(New SqlParameter("@daMutiert_am", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_daMutiert_am))
                scmCommand.Parameters.Add(New SqlParameter("@iMutierer", SqlDbType.Int, 4, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, Me.m_iMutierer))
                scmCommand.Parameters.Add(New SqlParameter("@sDBOBject", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sDBOBject))
                scmCommand.Parameters.Add(New SqlParameter("@sStored_Proc_Beziehungen", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sStored_Proc_Beziehungen))
                scmCommand.Parameters.Add(New SqlParameter("@sStandardauswertung", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sStandardauswertung))
                scmCommand.Parameters.Add(New SqlParameter("@sParameter", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sParameter))
                scmCommand.Parameters.Add(New SqlParameter("@sParamObject", SqlDbType.VarChar, 255, ParameterDirection.Input, True, 0, 0, "", DataRowVersion.Proposed, Me.m_sParamObject))
                scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, Me.m_iErrorCode))

                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Open()
                Else
                    If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmCommand.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If

                ' Success again depends only on @iErrorCode. An update whose key matches no row
                ' still returns True when the procedure reports 0.
                Me.m_iRowsAffected = scmCommand.ExecuteNonQuery()

                Me.m_iErrorCode = CType(CType(scmCommand.Parameters("@iErrorCode").Value, SqlInt32), Integer)

                ' A nonzero code is rethrown through the Catch below, so the caller sees
                ' "clsObjekt::Update::Error occured." with this message inside.
                If Not Me.m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Objekt_Update' reported the ErrorCode: " & m_iErrorCode.ToString())
                Else
                    Return True
                End If

            Catch ex As Exception
                Throw New Exception("clsObjekt::Update::Error occured.", ex)

            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Close()
                End If
                scmCommand.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' 	Deletes a MainObjekte from the database. (uses the primary key field to identify the record)
        ''' 	
        '''		Stored Procedure which is used: 'pr_Objekt_Delete'
        '''		
        '''	<b>Note</b>: The table has one Primary Key (not an Identity) which you must set before you can update a record.
        ''' 
        ''' Returns: TRUE if successfully completed, else an exception will raise
        ''' </summary>
        Public Overrides Function Delete() As Boolean

            Dim scmCommand As New SqlCommand

            ' Only the key is needed to identify the row, so none of the other fields are sent.
            scmCommand.CommandText = "dbo.[pr_Objekt_Delete]"
            scmCommand.CommandType = CommandType.StoredProcedure
            scmCommand.Connection = Me.m_scoMainConnection

            Try
                ' The row removed is chosen only by m_iObjektnr; the other fields of this object
                ' are left unchanged after the delete.
                scmCommand.Parameters.Add(New SqlParameter("@iObjektnr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, Me.m_iObjektnr))
                scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, Me.m_iErrorCode))

                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Open()
                Else
                    If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmCommand.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If

                Me.m_iRowsAffected = scmCommand.ExecuteNonQuery()

                Me.m_iErrorCode = CType(CType(scmCommand.Parameters("@iErrorCode").Value, SqlInt32), Integer)

                ' The code the procedure reports is the only success signal. The rows-affected
                ' count stored above is not compared with 1.
                If Not Me.m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Objekt_Delete' reported the ErrorCode: " & m_iErrorCode.ToString())
                Else
                    Return True
                End If

            Catch ex As Exception
                Throw New Exception("clsObjekt::Delete::Error occured.", ex)

            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Close()
                End If
                scmCommand.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' 	Selects a single record from the database.
        ''' 	
        '''		Stored Procedure which is used: 'pr_Objekt_SelectOne'
        '''	
        ''' Returns: A typed DataTable
        ''' </summary>
        Public Overrides Function SelectOne() As DataTable

            Dim scmCommand As New SqlCommand

            ' The connection is assigned after the adapter is created. The adapter keeps a
            ' reference to this command, so it still uses the connection set a few lines below.
            scmCommand.CommandText = "dbo.[pr_Objekt_SelectOne]"
            scmCommand.CommandType = CommandType.StoredProcedure

            ' The table is named "Objekt"; its columns come from whatever result set the procedure
            ' returns.
            Dim dt As New DataTable("Objekt")
            Dim oSELECTAdapter As New SqlDataAdapter(scmCommand)

            scmCommand.Connection = Me.m_scoMainConnection

            Try
                ' The key must be set beforehand, either through the iObjektnr property or by an
                ' earlier SelectOne.
                scmCommand.Parameters.Add(New SqlParameter("@iObjektnr", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, Me.m_iObjektnr))
                scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, Me.m_iErrorCode))

                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Open()
                Else
                    If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmCommand.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If

                ' Fill reads the result set to the end and closes its reader. Output parameters
                ' are only available after that, which is why @iErrorCode is read afterwards and
                ' not before.
                oSELECTAdapter.Fill(dt)

                Me.m_iErrorCode = CType(CType(scmCommand.Parameters("@iErrorCode").Value, SqlInt32), Integer)

                If Not Me.m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Objekt_SelectOne' reported the ErrorCode: " & m_iErrorCode.ToString())
                Else
                    ' With zero rows the fields keep their previous values and the empty table is
                    ' still returned without error. With several rows only the first is copied
                    ' into the fields.
                    If dt.Rows.Count > 0 Then

                        ' The key is cast without a DBNull check, so a NULL in Objektnr would fail
                        ' the cast and surface as the wrapped SelectOne exception.
                        Me.m_iObjektnr = CType(dt.Rows(0).Item("Objektnr"), Integer)
                        ' Each nullable column maps DBNull to the matching SqlTypes Null and any
                        ' other value through a cast. For example, a NULL Bezeichnung leaves
                        ' sBezeichnung.IsNull equal to True, while "Lager" becomes a non-null
                        ' SqlString.
                        If dt.Rows(0).Item("Bezeichnung") Is System.DBNull.Value Then
                            Me.m_sBezeichnung = System.Data.SqlTypes.SqlString.Null
                        Else
                            Me.m_sBezeichnung = CType(dt.Rows(0).Item("Bezeichnung"), String)
                        End If
                        If dt.Rows(0).Item("Beschreibung") Is System.DBNull.Value Then
                            Me.m_sBeschreibung = System.Data.SqlTypes.SqlString.Null
                        Else
                            Me.m_sBeschreibung = CType(dt.Rows(0).Item("Beschreibung"), String)
                        End If
                        If dt.Rows(0).Item("Aktiv") Is System.DBNull.Value Then
                            Me.m_bAktiv = System.Data.SqlTypes.SqlBoolean.Null
                        Else
                            ' The Boolean is widened implicitly to SqlBoolean when it is assigned
                            ' to the field.
                            Me.m_bAktiv = CType(dt.Rows(0).Item("Aktiv"), Boolean)
                        End If
                        If dt.Rows(0).Item("Erstellt_am") Is System.DBNull.Value Then
                            Me.m_daErstellt_am = System.Data.SqlTypes.SqlDateTime.Null
                        Else
                            ' Converting a DateTime to SqlDateTime throws when the value lies
                            ' outside the range SqlDateTime supports. A column read from a
                            ' datetime field is within that range.
                            Me.m_daErstellt_am = CType(dt.Rows(0).Item("Erstellt_am"), DateTime)
                        End If
                        If dt.Rows(0).Item("Mutiert_am") Is System.DBNull.Value Then
                            Me.m_daMutiert_am = System.Data.SqlTypes.SqlDateTime.Null
                        Else
                            Me.m_daMutiert_am = CType(dt.Rows(0).Item("Mutiert_am"), DateTime)
                        End If
                        If dt.Rows(0).Item("Mutierer") Is System.DBNull.Value Then
                            Me.m_iMutierer = System.Data.SqlTypes.SqlInt32.Null
                        Else
                            ' The Integer is widened implicitly to SqlInt32, so a stored value of
                            ' 0 becomes a non-null zero and not Null.
                            Me.m_iMutierer = CType(dt.Rows(0).Item("Mutierer"), Integer)
                        End If
                        If dt.Rows(0).Item("DBOBject") Is System.DBNull.Value Then
                            Me.m_sDBOBject = System.Data.SqlTypes.SqlString.Null
                        Else
                            Me.m_sDBOBject = CType(dt.Rows(0).Item("DBOBject"), String)
                        End If
                        If dt.Rows(0).Item("Stored_Proc_Beziehungen") Is System.DBNull.Value Then
                            Me.m_sStored_Proc_Beziehungen = System.Data.SqlTypes.SqlString.Null
                        Else
                            Me.m_sStored_Proc_Beziehungen = CType(dt.Rows(0).Item("Stored_Proc_Beziehungen"), String)
                        End If
                        If dt.Rows(0).Item("Standardauswertung") Is System.DBNull.Value Then
                            Me.m_sStandardauswertung = System.Data.SqlTypes.SqlString.Null
                        Else
                            Me.m_sStandardauswertung = CType(dt.Rows(0).Item("Standardauswertung"), String)
                        End If
                        If dt.Rows(0).Item("Parameter") Is System.DBNull.Value Then
                            Me.m_sParameter = System.Data.SqlTypes.SqlString.Null
                        Else
                            Me.m_sParameter = CType(dt.Rows(0).Item("Parameter"), String)
                        End If
                        If dt.Rows(0).Item("ParamObject") Is System.DBNull.Value Then
                            Me.m_sParamObject = System.Data.SqlTypes.SqlString.Null
                        Else
                            Me.m_sParamObject = CType(dt.Rows(0).Item("ParamObject"), String)
                        End If

                    End If

                    ' The filled table is returned as well as being copied into the fields, so a
                    ' caller can use either form of the result.
                    Return dt

                End If

            Catch ex As Exception
                Throw New Exception("clsObjekt::SelectOne::Error occured.", ex)

            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Close()
                End If
                scmCommand.Dispose()
                ' The adapter is disposed after the command it wraps. Neither one is reused
                ' between calls.
                oSELECTAdapter.Dispose()
            End Try

        End Function

        ''' <summary>
        ''' 	Selects all records from the database.
        ''' 	
        '''		Stored Procedure which is used: 'pr_Objekt_SelectAll'
        '''		
        ''' Returns: A typed DataTable
        ''' </summary>
        Public Overrides Function SelectAll() As DataTable

            Dim scmCommand As New SqlCommand

            ' Unlike SelectOne, this sends no key and only fills the table; none of the object's
            ' fields are changed.
            scmCommand.CommandText = "dbo.[pr_Objekt_SelectAll]"
            scmCommand.CommandType = CommandType.StoredProcedure

            Dim dt As New DataTable("Objekt")
            Dim oSELECTAdapter As New SqlDataAdapter(scmCommand)

            scmCommand.Connection = Me.m_scoMainConnection

            Try
                ' The only parameter is the output code, so the procedure decides by itself which
                ' rows are returned.
                scmCommand.Parameters.Add(New SqlParameter("@iErrorCode", SqlDbType.Int, 4, ParameterDirection.Output, True, 10, 0, "", DataRowVersion.Proposed, Me.m_iErrorCode))

                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Open()
                Else
                    If Me.m_cpMainConnectionProvider.bIsTransactionPending Then
                        scmCommand.Transaction = Me.m_cpMainConnectionProvider.stCurrentTransaction
                    End If
                End If

                ' The table holds every row the procedure returns. An empty result gives an empty
                ' table and still returns normally when the code is 0.
                oSELECTAdapter.Fill(dt)

                Me.m_iErrorCode = CType(CType(scmCommand.Parameters("@iErrorCode").Value, SqlInt32), Integer)

                If Not Me.m_iErrorCode.Equals(New SqlInt32(0)) Then
                    Throw New Exception("Stored Procedure 'pr_Objekt_SelectAll' reported the ErrorCode: " & m_iErrorCode.ToString())
                Else
                    ' The table is returned only after the error code has been checked. On a
                    ' nonzero code the caller gets an exception, not a partly useful table.
                    Return dt
                End If

            Catch ex As Exception
                Throw New Exception("clsObjekt::SelectAll::Error occured.", ex)

            Finally
                If m_bMainConnectionIsCreatedLocal Then
                    Me.m_scoMainConnection.Close()
                End If
                scmCommand.Dispose()
                oSELECTAdapter.Dispose()
            End Try
        End Function

#End Region

#Region "Class Properties"

        ''' <summary>
        ''' <b>May not be NULL!</b><br>Primary Key</br>
        ''' <b>May not be NULL!</b>
        ''' </summary>
        Public Property iObjektnr() As SqlInt32
            Get
                Return m_iObjektnr
            End Get
            Set(ByVal Value As SqlInt32)
                ' The setter is the only place that rejects Null. SelectOne writes m_iObjektnr
                ' directly and does not go through this check.
                If Value.IsNull Then
                    Throw New ArgumentOutOfRangeException("iObjektnr", "iObjektnr can't be NULL")
                End If
                m_iObjektnr = Value
            End Set
        End Property
        ''' <summary>
        ''' A new SqlInt32 field starts as Null, so until this key is set through the property or by
        ''' SelectOne, it is sent to the procedures as NULL.
        ''' </summary>
        Private m_iObjektnr As SqlInt32

        ''' <summary>
        ''' This property and those after it accept any value, Null included, without checks. Insert
        ''' and Update send whatever is stored here.
        ''' </summary>
        Public Property sBezeichnung() As SqlString
            Get
                Return m_sBezeichnung
            End Get
            Set(ByVal Value As SqlString)
                m_sBezeichnung = Value
            End Set
        End Property
        Private m_sBezeichnung As SqlString

        Public Property sBeschreibung() As SqlString
            Get
                Return m_sBeschreibung
            End Get
            Set(ByVal Value As SqlString)
                m_sBeschreibung = Value
            End Set
        End Property
        Private m_sBeschreibung As SqlString

        Public Property bAktiv() As SqlBoolean
            Get
                Return m_bAktiv
            End Get
            Set(ByVal Value As SqlBoolean)
                m_bAktiv = Value
            End Set
        End Property
        Private m_bAktiv As SqlBoolean

        ''' <summary>
        ''' Assigning a DateTime to this property converts it implicitly to SqlDateTime, and that
        ''' conversion throws for dates outside the supported range before the setter runs.
        ''' </summary>
        Public Property daErstellt_am() As SqlDateTime
            Get
                Return m_daErstellt_am
            End Get
            Set(ByVal Value As SqlDateTime)
                m_daErstellt_am = Value
            End Set
        End Property
        Private m_daErstellt_am As SqlDateTime

        ''' <summary>
        ''' Like daErstellt_am, this value is written only through the property or by SelectOne;
        ''' none of the procedures in this class set it automatically on the object side.
        ''' </summary>
        Public Property daMutiert_am() As SqlDateTime
            Get
                Return m_daMutiert_am
            End Get
            Set(ByVal Value As SqlDateTime)
                m_daMutiert_am = Value
            End Set
        End Property
        Private m_daMutiert_am As SqlDateTime

        ''' <summary>
        ''' Sent to the procedures as Int with precision 10; Null is allowed and sent as a database
        ''' NULL.
        ''' </summary>
        Public Property iMutierer() As SqlInt32
            Get
                Return m_iMutierer
            End Get
            Set(ByVal Value As SqlInt32)
                m_iMutierer = Value
            End Set
        End Property
        Private m_iMutierer As SqlInt32

        ''' <summary>
        ''' Like the other string fields, this value is sent as VarChar(255). SelectOne fills it
        ''' from the DBOBject column.
        ''' </summary>
        Public Property sDBOBject() As SqlString
            Get
                Return m_sDBOBject
            End Get
            Set(ByVal Value As SqlString)
                m_sDBOBject = Value
            End Set
        End Property
        Private m_sDBOBject As SqlString

        Public Property sStored_Proc_Beziehungen() As SqlString
            Get
                Return m_sStored_Proc_Beziehungen
            End Get
            Set(ByVal Value As SqlString)
                m_sStored_Proc_Beziehungen = Value
            End Set
        End Property
        Private m_sStored_Proc_Beziehungen As SqlString

        ''' <summary>
        ''' Read back from the Standardauswertung column. A database NULL becomes SqlString.Null,
        ''' not an empty string.
        ''' </summary>
        Public Property sStandardauswertung() As SqlString
            Get
                Return m_sStandardauswertung
            End Get
            Set(ByVal Value As SqlString)
                m_sStandardauswertung = Value
            End Set
        End Property
        Private m_sStandardauswertung As SqlString

        Public Property sParameter() As SqlString
            Get
                Return m_sParameter
            End Get
            Set(ByVal Value As SqlString)
                m_sParameter = Value
            End Set
        End Property
        Private m_sParameter As SqlString

        ''' <summary>
        ''' The last of the string fields. It follows the same 255-character limit and the same NULL
        ''' mapping as the others.
        ''' </summary>
        Public Property sParamObject() As SqlString
            Get
                Return m_sParamObject
            End Get
            Set(ByVal Value As SqlString)
                m_sParamObject = Value
            End Set
        End Property
        Private m_sParamObject As SqlString

#End Region

    End Class
End Namespace
