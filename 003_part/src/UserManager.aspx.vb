Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.HttpContext
Imports System.Web.Profile
Imports System.Web.UI.WebControls
Imports Jalmera.Net

Partial Class admin_UserManager
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Casts the request's profile to DefaultProfile; CType throws InvalidCastException if the
    ''' configured profile is of another type.
    ''' </summary>
    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Context.Profile, DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Shows the add form and clears the last add result, so a message from an earlier add does not
    ''' sit over a fresh form.
    ''' </summary>
    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton1.Click
        MultiView1.SetActiveView(View1)
        Add_Label_Success.Text = ""
    End Sub

    ''' <summary>
    ''' Shows the edit form and rebuilds the user dropdown from TR_UserList on every click; the
    ''' items are cleared first so that repeated clicks do not stack copies of the list.
    ''' </summary>
    Protected Sub LinkButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton2.Click
        MultiView1.SetActiveView(View2)
        Edit_Label_Success.Text = ""

        Dim db As New DBFunc()

        Edit_List_Username.Items.Clear()

        ' DatabaseUtility gets a new connection here, set before ExecuteReader is called below.
        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)

        'drop down menu 
        Dim li As ListItem
        Dim L As ListItem
        Dim dr As SqlDataReader
        Dim found As Boolean
        Dim sql As String = "SELECT * FROM TR_UserList"
        dr = DatabaseUtility.ExecuteReader(sql)

        ' The placeholder goes in first with value "00empty"; the submit and selection handlers
        ' test for that value to tell that no user is chosen.
        li = New ListItem
        li.Text = "-- Select below --"
        li.Value = "00empty"
        Edit_List_Username.Items.Add(li)
        ' Each row is checked against the items already in the list by keyfield, and only unseen
        ' keys are added. For example, two rows with keyfield 7 give one entry, labelled with the
        ' first row's username. The scan is linear per row, so the build is quadratic in the row
        ' count.
        While dr.Read
            found = False
            li = New ListItem
            L = New ListItem
            li.Text = dr("username").ToString()
            li.Value = dr("keyfield").ToString()
            'check if tne list already exists:
            For Each L In Edit_List_Username.Items
                If li.Value = L.Value Then
                    found = True
                End If
            Next
            If Not found Then
                Edit_List_Username.Items.Add(li)
            End If
        End While
        dr.Close()


    End Sub

    ''' <summary>
    ''' Reads every user to look for a clash, then inserts only when the two password boxes match
    ''' and no clash was found.
    ''' </summary>
    Protected Sub btn_AddUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AddUser.Click
        Dim db As New DBFunc()

        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)

        ' check username and email
        Dim dr As SqlDataReader
        Dim sql As String = "SELECT * FROM TR_UserList"
        Dim UsernameExists As Boolean
        dr = DatabaseUtility.ExecuteReader(sql)
        ' Every row is compared, and a match on either the username or the email marks a clash.
        ' UsernameExists starts False and is only ever set to True, so one matching row is enough.
        While dr.Read
            If (Add_Text_Username.Text = dr("username") Or _
                        Add_Text_Email.Text = dr("email")) Then
                UsernameExists = True
            End If
        End While
        dr.Close()

        ' Both conditions must hold; the failure message does not say which of them failed.
        If Add_Text_Password.Text = Add_Text_Password2.Text And Not UsernameExists Then

            Dim insertsql As String = "INSERT INTO TR_UserList(username, password, Name, Address, Telephone, Email, Company, Optional) VALUES (" _
                & "@username, @password, @name, @address, @telephone, @email, @company, @optional)"

            ' The insert uses its own connection, opened just before the command runs and disposed
            ' by the Using blocks. Only the password is transformed, through db.HashPassword; the
            ' other fields are stored as typed.
            Using dbconn As New SqlConnection(db.GetConnectionString)
                Using cmd As New SqlCommand(insertsql, dbconn)
                    cmd.Parameters.AddWithValue("@username", Add_Text_Username.Text)
                    cmd.Parameters.AddWithValue("@password", db.HashPassword(Add_Text_Password.Text))
                    cmd.Parameters.AddWithValue("@name", Add_Text_Name.Text)
                    cmd.Parameters.AddWithValue("@address", Add_Text_Address.Text)
                    cmd.Parameters.AddWithValue("@telephone", Add_Text_Telephone.Text)
                    cmd.Parameters.AddWithValue("@email", Add_Text_Email.Text)
                    cmd.Parameters.AddWithValue("@company", Add_Text_Company.Text)
                    cmd.Parameters.AddWithValue("@optional", Add_Text_Optional.Text)
                    dbconn.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using


            Add_Label_Success.Text = "User " & Add_Text_Username.Text & " was added sucessfully"
        Else
            Add_Label_Success.Text = "Password Mismatch or username/email already exists, user was not added"
        End If

    End Sub

    Protected Sub Edit_Button_Submit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Edit_Button_Submit.Click

        Dim db As New DBFunc()

        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)

        Dim sql As String
        Dim activetext As String
        ' Active is stored as "1" or "0", the same values the selection handler compares against
        ' when it sets the checkbox.
        If Edit_Chk_Active.Checked = True Then
            activetext = "1"
        Else
            activetext = "0"
        End If
        sql = _
        "UPDATE TR_UserList SET " & _
        "password = @password, " & _
        "name = @name, " & _
        "address = @address, " & _
        "telephone = @telephone, " & _
        "email = @email, " & _
        "company = @company, " & _
        "optional = @optional, " & _
        "active = @active " & _
        "WHERE (keyfield = @keyfield)"

        ' The placeholder check comes first, so no update is ever sent with keyfield "00empty".
        ' Two empty password boxes count as a match, which leads to the keep-password branch
        ' below.
        If Edit_List_Username.SelectedValue = "00empty" Then
            Edit_Label_Success.Text = "User update cancelled, no user selected"
        ElseIf Edit_Text_Password.Text = Edit_Text_Password2.Text Then
            Using dbconn As New SqlConnection(db.GetConnectionString)
                ' When the boxes are blank, the stored value is read back and written unchanged,
                ' so an existing hash is not hashed a second time; otherwise the new text is
                ' hashed.
                Using cmd As New SqlCommand(sql, dbconn)
                    ' Left empty, the password stays as it is.
                    cmd.Parameters.AddWithValue("@password", If(Edit_Text_Password.Text = "", db.GetDBField("password", "TR_Userlist", "keyfield", Edit_List_Username.SelectedValue), db.HashPassword(Edit_Text_Password.Text)))
                    cmd.Parameters.AddWithValue("@name", Edit_Text_Name.Text)
                    cmd.Parameters.AddWithValue("@address", Edit_Text_Address.Text)
                    cmd.Parameters.AddWithValue("@telephone", Edit_Text_Telephone.Text)
                    cmd.Parameters.AddWithValue("@email", Edit_Text_Email.Text)
                    cmd.Parameters.AddWithValue("@company", Edit_Text_Company.Text)
                    cmd.Parameters.AddWithValue("@optional", Edit_Text_Optional.Text)
                    cmd.Parameters.AddWithValue("@active", activetext)
                    ' The WHERE clause matches the keyfield carried in the selected dropdown
                    ' item's value.
                    cmd.Parameters.AddWithValue("@keyfield", Edit_List_Username.SelectedValue)
                    dbconn.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' The success text is set once the command runs; the number of rows affected is not
            ' checked.
            Edit_Label_Success.Text = "User update successfull"
        Else
            Edit_Label_Success.Text = "User update cancelled, Password mismatch"
        End If

    End Sub

    ''' <summary>
    ''' Fills the edit boxes from the chosen user's row, one GetDBField call per field, each keyed
    ''' by the selected keyfield. Choosing the placeholder leaves the boxes as they were.
    ''' </summary>
    Protected Sub Edit_List_Username_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Edit_List_Username.SelectedIndexChanged
        Dim db As New DBFunc()

        If Not Edit_List_Username.SelectedValue = "00empty" Then
            ' Only the password's hash is stored: the boxes start empty, for a new password.
            Edit_Text_Password.Text = ""
            Edit_Text_Password2.Text = ""
            Edit_Text_Name.Text = db.GetDBField("Name", "TR_Userlist", "keyfield", Edit_List_Username.SelectedValue)
            Edit_Text_Address.Text = db.GetDBField("Address", "TR_Userlist", "keyfield", Edit_List_Username.SelectedValue)
            Edit_Text_Telephone.Text = db.GetDBField("telephone", "TR_Userlist", "keyfield", Edit_List_Username.SelectedValue)
            Edit_Text_Email.Text = db.GetDBField("email", "TR_Userlist", "keyfield", Edit_List_Username.SelectedValue)
            Edit_Text_Company.Text = db.GetDBField("company", "TR_Userlist", "keyfield", Edit_List_Username.SelectedValue)
            Edit_Text_Optional.Text = db.GetDBField("optional", "TR_Userlist", "keyfield", Edit_List_Username.SelectedValue)
            ' Only "1" ticks the box; "0" or any other stored value leaves it unticked.
            If db.GetDBField("active", "TR_Userlist", "keyfield", Edit_List_Username.SelectedValue) = "1" Then
                Edit_Chk_Active.Checked = True
            Else
                Edit_Chk_Active.Checked = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs on every request, postbacks included, and in the page lifecycle Load comes before the
    ''' click and selection handlers. Access requires both an authenticated request and a session
    ''' "status" of "admin".
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim isLoggedin As Boolean = False
        Dim isAdmin As Boolean = False

        If Request.IsAuthenticated Then
            isLoggedin = True
            If HttpContext.Current.Session("status") = "admin" Then
                isAdmin = True
            Else
                isAdmin = False
            End If
        Else
            isLoggedin = False
        End If
        ' When the request is not authenticated, isAdmin keeps its initial False, so either test
        ' alone leads to the redirect. Response.Redirect with one argument ends the response, so
        ' the event handlers do not run.
        If Not isLoggedin Or Not isAdmin Then
            Response.Redirect("~/admin")
        End If


    End Sub
End Class
