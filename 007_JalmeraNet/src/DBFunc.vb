Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports System.Web

''' <summary>
''' Reads and writes the site's tables: configuration, page content, products, users and the
''' navigation bar. A missing row or a NULL gives "".
''' </summary>
Public Class DBFunc

    ''' <summary>
    ''' The connection that the install wizard saved to ~/bin/database.cfg: server, database, user
    ''' and password, one a line.
    ''' </summary>
    Public Function GetConnectionString() As String
        Dim lines() As String = File.ReadAllLines(HttpContext.Current.Server.MapPath("~/bin/database.cfg"))
        Return "Server=" & lines(0) & ";Database=" & lines(1) & ";Uid=" & lines(2) & ";Pwd=" & lines(3)
    End Function

    Public Function GetConfig(ByVal key As String) As String
        Return GetValue("SELECT [ConfigValue] FROM TR_Config WHERE ([ConfigKey] = @p0)", key)
    End Function

    Public Sub SetConfig(ByVal key As String, ByVal value As String)
        If Execute("UPDATE TR_Config SET [ConfigValue] = @p0 WHERE ([ConfigKey] = @p1)", value, key) = 0 Then
            Execute("INSERT INTO TR_Config([ConfigKey], [ConfigValue]) VALUES (@p0, @p1)", key, value)
        End If
    End Sub

    Public Function GetPageContent(ByVal field As String, ByVal page As String, ByVal lang As String) As String
        Return GetValue("SELECT " & Bracket(field) & " FROM TR_Content_Table WHERE ([page] = @p0 AND [lang] = @p1)", page, lang)
    End Function

    Public Function GetDBField(ByVal field As String, ByVal table As String, ByVal keyField As String, ByVal keyValue As String) As String
        Return GetValue("SELECT " & Bracket(field) & " FROM " & Bracket(table) & " WHERE (" & Bracket(keyField) & " = @p0)", keyValue)
    End Function

    Public Function GetNavBarItem(ByVal itemID As String, ByVal lang As String, ByVal field As String) As String
        Return GetValue("SELECT " & Bracket(field) & " FROM TR_Navbar WHERE ([ItemID] = @p0 AND [lang] = @p1)", itemID, lang)
    End Function

    ''' <summary>
    ''' True for an active user whose stored hash this password gives; the user's status and name
    ''' then go into the session, where the admin pages look for status "admin".
    ''' </summary>
    Public Function ValidateUser(ByVal table As String, ByVal username As String, ByVal password As String) As Boolean
        Dim stored As String = GetValue("SELECT [password] FROM " & Bracket(table) & " WHERE ([username] = @p0 AND [active] = '1')", username)
        Dim status As String = GetValue("SELECT [status] FROM " & Bracket(table) & " WHERE ([username] = @p0 AND [password] = @p1 AND [active] = '1')", username, HashPassword(password, stored))
        If status = "" Then Return False
        HttpContext.Current.Session("status") = status
        HttpContext.Current.Session("username") = username
        Return True
    End Function

    ''' <summary>
    ''' A password as the user table keeps it: a 16-byte salt and the PBKDF2 (SHA-256) hash of the
    ''' password with that salt, in hex. The salt is new unless a stored value gives its own, so the
    ''' password of a stored value hashes to that value again.
    ''' </summary>
    Public Function HashPassword(ByVal password As String, Optional ByVal stored As String = "") As String
        Dim salt(15) As Byte
        If stored = "" Then
            Using random As RandomNumberGenerator = RandomNumberGenerator.Create()
                random.GetBytes(salt)
            End Using
        Else
            For i As Integer = 0 To 15
                salt(i) = Convert.ToByte(stored.Substring(i * 2, 2), 16)
            Next
        End If
        Using kdf As New Rfc2898DeriveBytes(password, salt, 10000, HashAlgorithmName.SHA256)
            Return BitConverter.ToString(salt).Replace("-", "") & BitConverter.ToString(kdf.GetBytes(32)).Replace("-", "")
        End Using
    End Function

    ''' <summary>
    ''' The licence check. No registration ships with the site, so the copy is unregistered.
    ''' </summary>
    Public Function RegDec() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Stands in for the ad service: the notice that an unregistered copy shows.
    ''' </summary>
    Public Function GetAd() As String
        Return "This site runs an unregistered copy of its content management system."
    End Function

    Private Function Bracket(ByVal name As String) As String
        Return "[" & Replace(name, "]", "]]") & "]"
    End Function

    Private Function NewCommand(ByVal sql As String, ByVal values() As String) As SqlCommand
        Dim cmd As New SqlCommand(sql, New SqlConnection(GetConnectionString()))
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(values(i), ""))
        Next
        Return cmd
    End Function

    Private Function GetValue(ByVal sql As String, ByVal ParamArray values() As String) As String
        Using cmd As SqlCommand = NewCommand(sql, values)
            cmd.Connection.Open()
            Try
                Return Convert.ToString(cmd.ExecuteScalar())
            Finally
                cmd.Connection.Close()
            End Try
        End Using
    End Function

    Private Function Execute(ByVal sql As String, ByVal ParamArray values() As String) As Integer
        Using cmd As SqlCommand = NewCommand(sql, values)
            cmd.Connection.Open()
            Try
                Return cmd.ExecuteNonQuery()
            Finally
                cmd.Connection.Close()
            End Try
        End Using
    End Function

End Class
