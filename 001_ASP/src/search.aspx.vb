Imports System.Data.SqlClient
Imports System.Web

''' <summary>
''' Answers the pages' search boxes: lists, as links, the visible and unlocked pages of the
''' language whose title or content holds the text q.
''' </summary>
Partial Public Class search
    Inherits System.Web.UI.Page

    Protected WithEvents Template1 As Global.Jalmera.Net.Template
    Protected WithEvents lblTitle As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Supplies the default language and the connection string; each GetConfig call opens and
    ''' closes a connection of its own, apart from the reader connection opened below.
    ''' </summary>
    Public db As New DBFunc

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strLanguage As String = Request.Params("lang")
        ' With no lang in the request, the configured DefaultLang is used; the same value filters
        ' the query and goes into every result link, so a hit opens in the language that was
        ' searched.
        If strLanguage = "" Then strLanguage = db.GetConfig("DefaultLang")
        lblTitle.Text = "Search results"

        Dim sql As String = "SELECT [page], [Title] FROM TR_Content_Table WHERE ([lang] = @lang AND [visible] = '1' AND [locked] = '0' AND ([Title] LIKE @text OR [content] LIKE @text))"
        Using conn As New SqlConnection(db.GetConnectionString())
            Dim cmd As New SqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@lang", strLanguage)
            ' The text is wrapped in % so it matches anywhere in title or content; with no q, the
            ' concatenation gives %%, which lists every visible, unlocked page of the language.
            cmd.Parameters.AddWithValue("@text", "%" & Request.Params("q") & "%")
            conn.Open()
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            While dr.Read
                ' Page and language are URL-encoded into each link; page index with lang en gives
                ' Default.aspx?page=index&lang=en.
                Label1.Text &= "<p><a href=""Default.aspx?page=" & HttpUtility.UrlEncode(dr("page").ToString) & "&lang=" & HttpUtility.UrlEncode(strLanguage) & """>" & dr("Title").ToString & "</a></p>"
            End While
            dr.Close()
        End Using

        ' Text still empty after the loop means no row was read.
        If Label1.Text = "" Then Label1.Text = "No page matches your search."
    End Sub

End Class
