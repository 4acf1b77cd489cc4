Imports System.Web
Imports System.Web.Profile

Partial Class login
    Inherits System.Web.UI.Page


    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property
    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Me.Context.Profile, DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Picks where to go after a successful login, then validates the credentials against
    ''' TR_UserList.
    ''' </summary>
    Protected Sub Login1_Authenticate(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.AuthenticateEventArgs) Handles Login1.Authenticate

        Dim xdb As New DBFunc

        Dim refurl As String
        ' A referrer from another page on the same host is kept as the return target; for example,
        ' a locked gallery page redirects here and gets sent back to that gallery. A postback from
        ' this page, or a visit from another host, goes to Default.aspx instead.
        If (Request.UrlReferrer IsNot Nothing AndAlso Request.UrlReferrer.ToString() <> Request.Url.AbsoluteUri.ToString() _
            AndAlso Request.UrlReferrer.Authority = Request.Url.Authority) Then
            'Referred from an other page of this site
            refurl = Request.UrlReferrer.ToString()
        Else
            'Refressh from same page, or referred from an outside site
            refurl = "~/Default.aspx"
        End If

        Login1.DestinationPageUrl = refurl

        ' The Login control redirects to DestinationPageUrl only when Authenticated is set to
        ' True.
        e.Authenticated = xdb.ValidateUser("TR_UserList", Login1.UserName, Login1.Password)

    End Sub
End Class
