Imports Jalmera.Net
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Security

Partial Class install_Default
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the request context's profile cast to DefaultProfile; the cast throws if the context
    ''' holds another profile type.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Runs only when both admin password boxes match: installs the schema, saves the connection
    ''' settings (even if DoInstall caught an error), then points the link at /admin on the current
    ''' host, port included.
    ''' </summary>
    Protected Sub Wizard1_FinishButtonClick(sender As Object, e As System.Web.UI.WebControls.WizardNavigationEventArgs) Handles Wizard1.FinishButtonClick
        If AdminPass1.Text = AdminPass2.Text Then
            DoInstall()
            DoConfig()
            HyperLink1.NavigateUrl = "http://" + HttpContext.Current.Request.Url.Authority.ToString + "/admin"
        Else
            ' On mismatch, cancelling keeps the wizard from finishing, and it is sent back to the
            ' step at index 2.
            e.Cancel = True
            Wizard1.ActiveStepIndex = 2
            Label1.Visible = False
        End If
    End Sub

    'Perform Database Installation
    Public Sub DoInstall()
        ' Built from the same four textboxes that DoConfig writes out.
        Dim mConnectionString As String = "Server=" & SQLServer.Text & ";Database=" & Database.Text & ";Uid=" & Username.Text & ";Pwd=" & Password.Text
        Dim mReader As New System.IO.StreamReader(Server.MapPath("~/install/data/DBStruc.sql"))
        Dim mSQLString As String = mReader.ReadToEnd
        Dim mSQLsaString As String
        mReader.Close()

        ' The admin password is hashed before it replaces the placeholder in the script.
        mSQLsaString = mSQLString.Replace("ADMIN_PASSWORD_PLACEHOLDER", New DBFunc().HashPassword(AdminPass1.Text))
        ' Replace turns each occurrence of GO, wherever it appears, into a semicolon, so the
        ' script is sent as one command.
        Dim mSQLstring2 As String = mSQLsaString.Replace("GO", ";")
        ' Doubling single quotes keeps the admin name inside the script's string literal.
        mSQLstring2 = mSQLstring2.Replace("Jane Sample", Admin_Name.Text.Replace("'", "''"))

        Try
            ' Sets the shared connection before executing; any failure is written to the response,
            ' and the admin link is hidden.
            DatabaseUtility.Connection = New SqlConnection(mConnectionString)
            Jalmera.Net.DatabaseUtility.ExecuteNonQuery(mSQLstring2)
        Catch ex As Exception
            Response.Write("Error Connecting to Database: " & ex.ToString)
            Label1.Text = "The site was not installed."
            HyperLink1.Visible = False
        End Try
    End Sub

    'Saves database configuration
    Public Sub DoConfig()
        ' Writes one value per line in a fixed order: server, database, user, password.
        Dim mWriter As New System.IO.StreamWriter(Server.MapPath("~/bin/database.cfg"))
        mWriter.WriteLine(SQLServer.Text)
        mWriter.WriteLine(Database.Text)
        mWriter.WriteLine(Username.Text)
        mWriter.WriteLine(Password.Text)
        mWriter.Close()
    End Sub

End Class
