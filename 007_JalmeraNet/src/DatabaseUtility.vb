Imports System.Data.SqlClient

''' <summary>
''' The shared connection that the pages set before they read or write with plain SQL.
''' </summary>
Public NotInheritable Class DatabaseUtility

    Private Shared _connection As SqlConnection

    Public Shared Property Connection() As SqlConnection
        Get
            Return _connection
        End Get
        Set(ByVal Value As SqlConnection)
            _connection = Value
        End Set
    End Property

    ''' <summary>
    ''' Opens the connection when needed; closing the reader also closes the connection.
    ''' </summary>
    Public Shared Function ExecuteReader(ByVal sql As String) As SqlDataReader
        Dim cmd As New SqlCommand(sql, Connection)
        If Connection.State <> ConnectionState.Open Then Connection.Open()
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Shared Function ExecuteNonQuery(ByVal sql As String) As Integer
        Dim cmd As New SqlCommand(sql, Connection)
        If Connection.State <> ConnectionState.Open Then Connection.Open()
        Try
            Return cmd.ExecuteNonQuery()
        Finally
            Connection.Close()
        End Try
    End Function

End Class
