Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Namespace Global._DataClass
    ''' <summary>
    ''' Runs one parameterized statement for DataClass and the db classes on a connection of its
    ''' own for DataClass's connection string (pooling makes that cheap). Parameters come as
    ''' name/value pairs; Nothing and Null SqlTypes go in as DBNull, other SqlTypes as their Value.
    ''' </summary>
    Friend NotInheritable Class DBHelper

        Friend Shared Function Table(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
            Return Run(sql, args, Function(cmd)
                                      Dim dt As New DataTable
                                      Using da As New SqlDataAdapter(cmd)
                                          da.Fill(dt)
                                      End Using
                                      Return dt
                                  End Function)
        End Function

        Friend Shared Function Exec(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
            Return Run(sql, args, Function(cmd) cmd.ExecuteNonQuery())
        End Function

        Friend Shared Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
            Return Run(sql, args, Function(cmd) cmd.ExecuteScalar())
        End Function

        Private Shared Function Run(Of T)(ByVal sql As String, ByVal args() As Object, ByVal f As Func(Of SqlCommand, T)) As T
            Using con As New SqlConnection(DataClass.AktConnectionString), cmd As New SqlCommand(sql, con)
                For i As Integer = 0 To args.Length - 2 Step 2
                    Dim v As Object = args(i + 1)
                    If TypeOf v Is INullable Then v = If(CType(v, INullable).IsNull, Nothing, v.Value)
                    cmd.Parameters.AddWithValue(CStr(args(i)), If(v, DBNull.Value))
                Next
                con.Open()
                Return f(cmd)
            End Using
        End Function
    End Class
End Namespace
