''' <summary>Sign in and sign up.</summary>
Public Class AccountTests

    ''' <summary>
    ''' This relies on the locked members page that LockedPageNeedsSignIn adds, and it checks both
    ''' refusal and access with one browser.
    ''' </summary>
    <Fact>
    Public Sub SignInChecksPassword()
        Dim b As New Browser
        ' A failed sign-in leaves the login form on the page, which the password field name shows.
        Site.SignIn(b, "/login.aspx", Site.AdminName, "wrong")
        Check.Contains("Login1$Password", b.Html)
        b.Get("/Default.aspx?page=members")
        Check.Contains("Registered Users Only", b.Html)
        ' The same browser keeps its session cookie, so the locked page now shows its text.
        Site.SignIn(b, "/login.aspx", Site.AdminName, Site.AdminPassword)
        b.Get("/Default.aspx?page=members")
        Check.Contains("Members text", b.Html)
    End Sub

    <Fact>
    Public Sub SignUpRegistersThenRefusesTakenNameAndMismatch()
        Dim b As New Browser
        b.Get("/signup.aspx")
        b.Click("Button2", "Username", "newbie", "Pass1", "pw1", "Pass2", "pw1", "FullName", "New Bie", "Email", "newbie@example.com")
        Check.Contains("User was added Successfully", b.Html)
        ' The password column must not hold the plain text, because sign-up stores a salted hash.
        Check.Lacks("pw1", Site.Sql("SELECT [password] FROM TR_UserList WHERE [username] = 'newbie'").ToString())
        ' This reuses the name just registered with a different password, so it must be refused.
        b.Click("Button2", "Username", "newbie", "Pass1", "pw2", "Pass2", "pw2", "Email", "other@example.com")
        Check.Contains("signup halted", b.Html)
        ' A new name with unequal passwords is refused, and the count below proves no row was
        ' written.
        b.Click("Button2", "Username", "second", "Pass1", "pw1", "Pass2", "pw2", "Email", "second@example.com")
        Check.Contains("signup halted", b.Html)
        Check.IsTrue(Site.Sql("SELECT COUNT(*) FROM TR_UserList WHERE [username] = 'second'").ToString() = "0", "a mismatched sign-up was stored")
        ' A fresh browser has no session from the sign-up, so the new account must sign in on its
        ' own.
        Dim user As New Browser
        Site.SignIn(user, "/login.aspx", "newbie", "pw1")
        user.Get("/Default.aspx?page=members")
        Check.Contains("Members text", user.Html)
    End Sub

End Class
