Imports System.IO

''' <summary>The install wizard. Runs first: every other test uses what it installs.</summary>
Public Class InstallTests

    <Fact>
    Public Sub PasswordMismatchInstallsNothing()
        Dim b As New Browser
        ' Unequal administrator passwords keep the wizard on its page and must leave no
        ' database.cfg, the file GetConnectionString reads.
        Site.RunWizard(b, "site", "secret", "other")
        Check.Contains("Wizard1$AdminPass1", b.Html)
        Check.IsTrue(Not File.Exists(Site.ConfigFile()), "the connection was saved")
    End Sub

    <Fact>
    Public Sub WizardInstallsAndContentPageAnswers()
        Dim b As New Browser
        ' After a successful install, the home page shows the welcome content and title plus the
        ' unregistered notice, since RegDec returns False.
        Site.RunWizard(b, "site", Site.AdminPassword, Site.AdminPassword)
        Check.Contains("The site is installed.", b.Html)
        b.Get("/Default.aspx")
        Check.Contains("Welcome to the site.", b.Html)
        Check.Contains("<title>" & vbCrLf & vbTab & "Welcome", b.Html)
        Check.Contains("unregistered copy", b.Html)
        Check.Contains("UNREGISTERED -->", b.Html)
    End Sub

End Class
