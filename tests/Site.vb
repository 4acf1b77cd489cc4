Imports System.IO

''' <summary>What the tests share: the installed site's database and its administrator.</summary>
Public Module Site

    ''' <summary>
    ''' Both values come from the environment and are Nothing when unset; ConfigFile then fails,
    ''' because Path.Combine rejects Nothing.
    ''' </summary>
    Public ReadOnly SqlServer As String = Environment.GetEnvironmentVariable("SQL_SERVER")
    Public ReadOnly SiteDir As String = Environment.GetEnvironmentVariable("SITE_DIR")
    Public Const AdminName As String = "Ann Admin"
    Public Const AdminPassword As String = "secret"

    ''' <summary>
    ''' Walks the install wizard: the start page, Next, the database step with server and
    ''' credentials, then the finish step with the admin name and two password fields, which are
    ''' posted exactly as given even when they differ.
    ''' </summary>
    Public Sub RunWizard(ByVal b As Browser, ByVal database As String, ByVal pass1 As String, ByVal pass2 As String)
        b.Get("/install/Default.aspx")
        b.Click("Wizard1$StartNavigationTemplateContainerID$StartNextButton")
        b.Click("Wizard1$StepNavigationTemplateContainerID$StepNextButton", "Wizard1$SQLServer", SqlServer, "Wizard1$Database", database, "Wizard1$Username", "sa", "Wizard1$Password", "any")
        b.Click("Wizard1$FinishNavigationTemplateContainerID$FinishButton", "Wizard1$Admin_Name", AdminName, "Wizard1$AdminPass1", pass1, "Wizard1$AdminPass2", pass2)
    End Sub

    Public Function ConfigFile() As String
        Return Path.Combine(SiteDir, "bin", "database.cfg")
    End Function

    ''' <summary>Runs SQL on the installed database; the values are @p0, @p1...</summary>
    Public Function Sql(ByVal statement As String, ParamArray values() As String) As Object
        ' This always opens the database named site, whatever name was given to RunWizard.
        Using conn As New SqlConnection("Server=" & SqlServer & ";Database=site;Uid=sa;Pwd=any")
            Dim cmd As New SqlCommand(statement, conn)
            For i As Integer = 0 To values.Length - 1
                ' Values are named by position, so the first is @p0 and the third is @p2.
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            conn.Open()
            ' ExecuteScalar gives the first column of the first row, Nothing when there are no
            ' rows, and DBNull when that value is null.
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Sub AddPage(ByVal page As String, ByVal title As String, ByVal content As String, Optional ByVal visible As String = "1", Optional ByVal locked As String = "0")
        ' The page is stored in English with the fixed content template, and it is visible and
        ' unlocked unless the caller passes other flag strings.
        Sql("INSERT INTO TR_Content_Table([page], [lang], [Title], [content], [template], [scope], [visible], [locked], [system], [Meta], [pp_BuyNow], [pp_AddCart], [pp_Checkout], [pp_ProductID]) " &
            "VALUES (@p0, 'en', @p1, @p2, '~/content_template.htm', '1', @p3, @p4, '0', '', '0', '0', '0', '')", page, title, content, visible, locked)
    End Sub

    Public Sub SignIn(ByVal b As Browser, ByVal page As String, ByVal username As String, ByVal password As String)
        b.Get(page)
        ' The login button is posted together with the name and password fields of the page loaded
        ' above.
        b.Click("Login1$LoginButton", "Login1$UserName", username, "Login1$Password", password)
    End Sub

End Module
