Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' 数据访问帮助类：在连接字符串所指的数据库上执行 SQL
''' </summary>
Public NotInheritable Class SqlHelper
    ''' <summary>
    ''' The constructor is private, so SqlHelper cannot be created and is used only through its
    ''' shared methods.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' All three Execute methods build their command here; parameters are added in array order, and
    ''' a Nothing array adds none.
    ''' </summary>
    Private Shared Function CreateCommand(ByVal conn As SqlConnection, ByVal cmdType As CommandType, ByVal cmdText As String, ByVal params() As SqlParameter) As SqlCommand
        Dim cmd As New SqlCommand(cmdText, conn)
        cmd.CommandType = cmdType
        If params IsNot Nothing Then
            For Each p As SqlParameter In params
                cmd.Parameters.Add(p)
            Next
        End If
        Return cmd
    End Function

    ''' <summary>返回打开的读取器；调用者关闭读取器时连接随之关闭</summary>
    Public Shared Function ExecuteReader(ByVal connectionString As String, ByVal cmdType As CommandType, ByVal cmdText As String, ByVal ParamArray params() As SqlParameter) As SqlDataReader
        Dim conn As New SqlConnection(connectionString)
        Try
            conn.Open()
            ' CloseConnection ties the connection to the returned reader, so the caller must close
            ' or dispose the reader; the connection is not disposed here because the reader still
            ' reads through it.
            Return CreateCommand(conn, cmdType, cmdText, params).ExecuteReader(CommandBehavior.CloseConnection)
        Catch
            conn.Close()
            Throw
        End Try
    End Function

    Public Shared Function ExecuteDataset(ByVal connectionString As String, ByVal cmdType As CommandType, ByVal cmdText As String, ByVal ParamArray params() As SqlParameter) As DataSet
        Using conn As New SqlConnection(connectionString)
            Dim ds As New DataSet()
            ' The connection is never opened here; Fill opens it for the query and closes it again
            ' because it found it closed.
            Using da As New SqlDataAdapter(CreateCommand(conn, cmdType, cmdText, params))
                da.Fill(ds)
            End Using
            Return ds
        End Using
    End Function

    Public Shared Function ExecuteNonQuery(ByVal connectionString As String, ByVal cmdType As CommandType, ByVal cmdText As String, ByVal ParamArray params() As SqlParameter) As Integer
        Using conn As New SqlConnection(connectionString)
            conn.Open()
            ' The count of affected rows is returned before the Using block disposes the
            ' connection.
            Return CreateCommand(conn, cmdType, cmdText, params).ExecuteNonQuery()
        End Using
    End Function
End Class
