Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Jalmera.Net

Partial Class admin_ProductEditor
    Inherits System.Web.UI.Page

    Protected Sub Add_btn_Submit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Add_btn_Submit.Click
        Dim DBF As New DBFunc  ' Local variable initialisation
        Dim SQLstring As String = ("INSERT INTO TR_Productlist" _
        & "(ProductDescription,Price,ProductName, Currency) VALUES (@ProductDescription,@Price,@ProductName,@Currency)")
        Using SQLcon As New SqlConnection(DBF.GetConnectionString), SQLcmd As New SqlCommand(SQLstring, SQLcon)
            SQLcmd.Parameters.AddWithValue("@ProductDescription", Add_txt_ProductDescription.Text)
            SQLcmd.Parameters.AddWithValue("@Price", Add_txt_Price.Text)
            SQLcmd.Parameters.AddWithValue("@ProductName", Add_txt_ProductName.Text)
            ' Currency is stored upper-case on add, so "eur" becomes "EUR".
            SQLcmd.Parameters.AddWithValue("@Currency", Add_txt_Currency.Text.ToUpper)
            SQLcon.Open()
            SQLcmd.ExecuteNonQuery()
            SQLcon.Close()
        End Using
        ' Reached only when the insert did not throw, so the message follows a completed insert.
        Add_Success.Text = ("Product '" & Add_txt_ProductName.Text & "' added successfully")
    End Sub

    Protected Sub btn_AddProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AddProduct.Click
        MultiView1.SetActiveView(View1)
        ' Clears the message left from an earlier add when the add view is opened again.
        Add_Success.Text = ""
        'i don't want to display success on the same page that is loaded when the user click on addproduct
    End Sub

    Protected Sub Product_list_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Product_list.SelectedIndexChanged
        Dim DBF As New DBFunc  ' Local variable initialisation
        ' "00empty" is the value of the placeholder item built in btn_EditProduct_Click; both must
        ' stay the same string.
        If Product_list.SelectedValue <> "00empty" Then 'if it selected "--Select Below--" don't display anything in the textboxes
            edit_ProductName.Text = DBF.GetDBField("ProductName", "TR_ProductList", "ProductID", Product_list.SelectedValue)
            edit_ProductDescription.Text = DBF.GetDBField("ProductDescription", "TR_ProductList", "ProductID", Product_list.SelectedValue)
            Edit_Price.Text = DBF.GetDBField("Price", "TR_ProductList", "ProductID", Product_list.SelectedValue)
            Edit_Currency.Text = DBF.GetDBField("Currency", "TR_ProductList", "ProductID", Product_list.SelectedValue)
        End If

    End Sub

    Protected Sub btn_EditProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_EditProduct.Click
        edit_success.Text = ""   'to avoid seing the success message of the previous change made by admin
        MultiView1.SetActiveView(View2)
        Dim DBF As New DBFunc 'Retrieving products list
        ' The list is rebuilt on every click, so clearing first stops items piling up across
        ' clicks.
        Product_list.Items.Clear()
        DatabaseUtility.Connection = New SqlConnection(DBF.GetConnectionString)
        Dim MySQLstring As String = "SELECT * FROM TR_ProductList"
        Dim ProductDataReader As SqlDataReader = DatabaseUtility.ExecuteReader(MySQLstring)
        Dim ProdNameItem As ListItem
        'adding a default value to the list
        ProdNameItem = New ListItem
        ProdNameItem.Text = "-- Select below --"
        ' This value is also checked by the selection handler and by the update, so it must not be
        ' changed alone.
        ProdNameItem.Value = "00empty"
        'This is going to be used for JS validation
        Product_list.Items.Add(ProdNameItem)
        While ProductDataReader.Read
            Dim identical As Boolean = False
            ProdNameItem = New ListItem
            Dim TempProdName As New ListItem
            ProdNameItem.Text = ProductDataReader("ProductName").ToString
            ProdNameItem.Value = ProductDataReader("ProductID").ToString
            ' A row whose ProductID is already in the list is skipped, so only the first row per
            ' ID is shown. The placeholder is included in this scan.
            For Each TempProdName In Product_list.Items
                If ProdNameItem.Value = TempProdName.Value Then
                    identical = True
                End If
            Next
            If identical = False Then
                Product_list.Items.Add(ProdNameItem)
            End If
        End While
        ProductDataReader.Close()
    End Sub

    Protected Sub edit_Submit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles edit_Submit.Click
        Dim DBF As New DBFunc
        If Product_list.SelectedValue = "00empty" Then
            edit_success.Text = "Product update cancelled, no product selected"
            Exit Sub
        End If
        Dim SQLstring As String = ("UPDATE TR_ProductList " _
                                & "SET ProductName = @ProductName, ProductDescription = @ProductDescription, Price = @Price, Currency = @Currency " _
                                & "WHERE (ProductID = @ProductID)")
        Using SQLcon As New SqlConnection(DBF.GetConnectionString), SQLcmd As New SqlCommand(SQLstring, SQLcon)
            SQLcmd.Parameters.AddWithValue("@ProductName", edit_ProductName.Text)
            SQLcmd.Parameters.AddWithValue("@ProductDescription", edit_ProductDescription.Text)
            SQLcmd.Parameters.AddWithValue("@Price", Edit_Price.Text)
            SQLcmd.Parameters.AddWithValue("@Currency", Edit_Currency.Text)
            ' The row to update is the one picked in Product_list, whose values are ProductIDs.
            SQLcmd.Parameters.AddWithValue("@ProductID", Product_list.SelectedValue)
            SQLcon.Open()
            SQLcmd.ExecuteNonQuery()
            SQLcon.Close()
        End Using
        edit_success.Text = "Product '" & edit_ProductName.Text & "' changed successfully"
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'This page should not be available unless the connected user has administrator position

        Dim IsAuth As Boolean = False 'variable used to test authentification
        Dim IsAdmin As Boolean = False

        'test is user is authentified using in-built feature of Asp.net
        If Request.IsAuthenticated = True Then
            IsAuth = True
            'if he is authentified, I need to check that his role is 'admin'.
            'the status is stored inside a session variable.
            If System.Web.HttpContext.Current.Session("status") = "admin" Then
                IsAdmin = True
            Else
                IsAdmin = False
            End If

        Else
            IsAuth = False
        End If

        'if user is not authentified or has role other than admin, redirect.
        If IsAuth = False Or IsAdmin = False Then
            ' Response.Redirect ends the response, so the click handlers on this page do not run
            ' for users who are not admins.
            Response.Redirect("~/admin")

        End If

    End Sub
End Class
