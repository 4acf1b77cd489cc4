' Admin page for editing the per-language navigation menu stored in TR_NavBar, with a live
' TwoColorsMenu preview. Page_Load lets through only authenticated users whose session status is
' "admin", then fills the language list. Choosing a language reloads the item-ID list and the
' content-page list, then rebuilds the preview. Choosing an item fills the edit fields, and the
' buttons insert or update a row before rebuilding the preview. Most database methods assign a new
' connection to DatabaseUtility.Connection through the type name before using it, and
' LangList.SelectedValue is the language key for every query.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls
Imports Jalmera.Net
Imports OboutInc.TwoColorsMenu

Partial Class admin_NavBar
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim auth As Boolean = False 'variables for checking authentication and authorisation
        Dim admin As Boolean = False
        If Request.IsAuthenticated Then
            auth = True 'user is authenticated
            If HttpContext.Current.Session("status") = "admin" Then
                admin = True 'user is admin and maybe more, so allow access
            Else
                admin = False 'not admin so deny
            End If
        Else
            auth = False 'not authenticated - redirect to login
        End If
        ' A user who fails either check is sent to the admin login. Response.Redirect with no
        ' second argument ends the response, so GetLangList below is not reached for that user.
        If auth = False Or admin = False Then
            Response.Redirect("~/admin")

        End If

        ' This runs on every load, including postbacks. The duplicate check inside GetLangList
        ' stops repeated calls from adding the same language twice.
        GetLangList()

    End Sub

    Public Sub GetLangList()
        Dim DB As New DBFunc
        ' A fresh connection is assigned to DatabaseUtility just before its ExecuteReader is
        ' called below.
        Jalmera.Net.DatabaseUtility.Connection() = New SqlConnection(DB.GetConnectionString)
        Dim dr As SqlDataReader
        Dim sql As String = "SELECT * FROM TR_Language_List"
        dr = DatabaseUtility.ExecuteReader(sql)
        While dr.Read

            Dim found As Boolean = False
            Dim newListItem As New ListItem
            Dim existingListItem As New ListItem
            newListItem.Text = dr("description")
            newListItem.Value = dr("lang")
            ' Linear scan over the existing items, so the first row with a given lang code wins.
            ' If two rows share "en", only the first row's description is shown.
            For Each existingListItem In LangList.Items

                If newListItem.Value = existingListItem.Value Then
                    found = True
                End If
            Next

            If Not found Then

                LangList.Items.Add(newListItem)
            End If
        End While
        dr.Close()

    End Sub


    ''' <summary>
    ''' The order matters: the item list is emptied and refilled for the new language, then the page
    ''' list is refilled, and only then is the preview rebuilt for that language.
    ''' </summary>
    Protected Sub LangList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LangList.SelectedIndexChanged
        MenuItemList.Items.Clear()
        GetMenuItems()
        GetPageList()
        MenuBuilder(LangList.SelectedValue)

    End Sub

    Public Sub GetMenuItems()
        Dim DB As New DBFunc
        Jalmera.Net.DatabaseUtility.Connection() = New SqlConnection(DB.GetConnectionString)
        Dim dr As SqlDataReader
        Dim sql As String = "SELECT * FROM TR_Navbar WHERE ([LANG] = @lang)"
        Dim cmd As New SqlCommand(sql, DatabaseUtility.Connection)
        cmd.Parameters.AddWithValue("@lang", LangList.SelectedValue)
        cmd.Connection.Open()
        ' CloseConnection ties the connection to the reader, so dr.Close below also closes the
        ' connection that was opened above.
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        While dr.Read

            Dim found As Boolean = False
            Dim newListItem As New ListItem
            Dim existingListItem As New ListItem
            ' ItemID serves as both text and value, and the value is later the key for
            ' PopulateTable and the update.
            newListItem.Text = dr("ItemID")
            newListItem.Value = dr("ItemID")
            ' MenuItemList is not cleared here, so when Button4 calls this only IDs not already
            ' listed are added. Entries from a previously shown language stay until the list is
            ' cleared.
            For Each existingListItem In MenuItemList.Items

                If newListItem.Value = existingListItem.Value Then
                    found = True
                End If
            Next

            If Not found Then

                MenuItemList.Items.Add(newListItem)
            End If
        End While
        dr.Close()

    End Sub


    ''' <summary>
    ''' Reloads the edit fields from the database for the selected item, so any unsaved edits are
    ''' discarded.
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        PopulateTable()
    End Sub

    Protected Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim DB As New DBFunc
        Jalmera.Net.DatabaseUtility.Connection() = New SqlConnection(DB.GetConnectionString)
        ' Checkbox states are stored as the strings "1" and "0", the same values that MenuBuilder
        ' and PopulateTable test for.
        Dim lock As String
        Dim visible As String
        If visibleBox.Checked = True Then
            visible = "1"
        Else
            visible = "0"
        End If

        If LockedBox.Checked = True Then
            lock = "1"
        Else
            lock = "0"
        End If

        ' Target is not part of this update, so changes to txtItemTarget are saved only when a row
        ' is inserted.
        Dim sql As String = "UPDATE TR_NavBar SET InnerHTML = @html, ParentID = @parent, URL = @url, visible = @visible, locked = @locked WHERE (ItemID = @item AND lang = @lang)"

        Dim cmd As New SqlCommand(sql, DatabaseUtility.Connection)
        cmd.Parameters.AddWithValue("@html", txtItemHTML.Text)
        cmd.Parameters.AddWithValue("@parent", txtParentID.Text)
        cmd.Parameters.AddWithValue("@url", txtItemURL.Text)
        cmd.Parameters.AddWithValue("@visible", visible)
        cmd.Parameters.AddWithValue("@locked", lock)
        ' The row key comes from the selected list entry, not from txtItemID, so editing the ID
        ' box does not rename the item.
        cmd.Parameters.AddWithValue("@item", MenuItemList.SelectedValue)
        cmd.Parameters.AddWithValue("@lang", LangList.SelectedValue)
        cmd.Connection.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            ' The connection closes even if the update throws. In that case the success label and
            ' the preview refresh below are skipped.
            cmd.Connection.Close()
        End Try

        lblSuccess.Text = "Menu Item was Updated Successfully"
        MenuBuilder(LangList.SelectedValue)

    End Sub

    ''' <summary>
    ''' Inserts a new row for the selected language, using its own local connection rather than
    ''' DatabaseUtility's.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim DB As New DBFunc
        Dim conn As SqlConnection
        Dim sql As String
        Dim lock As String
        Dim visible As String
        If visibleBox.Checked = True Then
            visible = "1"
        Else
            visible = "0"
        End If

        If LockedBox.Checked = True Then
            lock = "1"
        Else
            lock = "0"
        End If
        sql = "INSERT INTO TR_NavBar(ItemID,InnerHTML,ParentID,URL,Target,lang,visible, locked) VALUES (@item,@html,@parent,@url,@target,@lang,@visible,@locked)"

        conn = New SqlConnection(DB.GetConnectionString())
        Dim cmd As New SqlCommand(sql, conn)
        ' The ID is taken from the text box. MenuItemList is not refreshed here, so the new item
        ' appears there only after Button4 or a language change.
        cmd.Parameters.AddWithValue("@item", txtItemID.Text())
        cmd.Parameters.AddWithValue("@html", txtItemHTML.Text)
        cmd.Parameters.AddWithValue("@parent", txtParentID.Text)
        cmd.Parameters.AddWithValue("@url", txtItemURL.Text)
        cmd.Parameters.AddWithValue("@target", txtItemTarget.Text)
        cmd.Parameters.AddWithValue("@lang", LangList.SelectedValue)
        cmd.Parameters.AddWithValue("@visible", visible)
        cmd.Parameters.AddWithValue("@locked", lock)
        conn.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

        MenuBuilder(LangList.SelectedValue)

    End Sub

    Protected Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Reloads IDs (adding only new ones), refreshes the page list and rebuilds the preview
        ' without clearing MenuItemList first.
        GetMenuItems()


        GetPageList()
        MenuBuilder(LangList.SelectedValue)

    End Sub

    Public Sub MenuBuilder(ByVal lang As String)
        ' Clearing first keeps repeated rebuilds from stacking duplicate entries in the preview.
        TwoColorsMenu1.Items.Clear()
        Dim DB As New DBFunc
        ' Display settings are read from configuration on every rebuild, so configuration changes
        ' show up on the next rebuild.
        TwoColorsMenu1.Visible = DB.GetConfig("Navbar_Active")
        TwoColorsMenu1.ColorBackground = DB.GetConfig("Navbar_bg_Colour")
        TwoColorsMenu1.ColorFont = DB.GetConfig("Navbar_font_colour")
        TwoColorsMenu1.Vertical = DB.GetConfig("Navbar_Vertical")
        TwoColorsMenu1.RightToLeft = DB.GetConfig("Navbar_RightToLeft")
        TwoColorsMenu1.Font = DB.GetConfig("Navbar_Font")
        TwoColorsMenu1.FontParent = DB.GetConfig("NavBar_ParentFont")

        Dim dr As SqlDataReader
        Jalmera.Net.DatabaseUtility.Connection() = New SqlConnection(DB.GetConnectionString)
        Dim sql As String = "SELECT * FROM TR_Navbar WHERE ([LANG] = @lang)"
        Dim cmd As New SqlCommand(sql, DatabaseUtility.Connection)
        cmd.Parameters.AddWithValue("@lang", lang)
        cmd.Connection.Open()
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            While dr.Read

                Dim newItem As New OboutInc.TwoColorsMenu.Item
                newItem.ID = dr("ItemID").ToString
                newItem.InnerHtml = dr("InnerHTML").ToString
                newItem.ParentID = dr("ParentID").ToString
                newItem.Url = dr("URL").ToString
                newItem.UrlTarget = dr("Target").ToString

                ' Only rows whose visible column is "1" go into the preview. Hidden rows stay in
                ' the table and in the edit list.
                If dr("visible") = "1" Then
                    TwoColorsMenu1.Items.Add(newItem)
                End If

            End While

        Finally
            dr.Close()
        End Try
    End Sub

    Protected Sub MenuItemList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemList.SelectedIndexChanged
        PopulateTable()

    End Sub

    Public Sub PopulateTable()

        Dim DB As New DBFunc
        ' Each field is fetched by a separate GetNavBarItem call keyed by item, language and
        ' column name, which gives seven lookups per selection.
        txtItemID.Text = DB.GetNavBarItem(MenuItemList.SelectedValue, LangList.SelectedValue, "ItemID")
        txtItemHTML.Text = DB.GetNavBarItem(MenuItemList.SelectedValue, LangList.SelectedValue, "InnerHTML")
        txtParentID.Text = DB.GetNavBarItem(MenuItemList.SelectedValue, LangList.SelectedValue, "ParentID")
        txtItemURL.Text = DB.GetNavBarItem(MenuItemList.SelectedValue, LangList.SelectedValue, "URL")
        txtItemTarget.Text = DB.GetNavBarItem(MenuItemList.SelectedValue, LangList.SelectedValue, "Target")
        Dim visible As String = DB.GetNavBarItem(MenuItemList.SelectedValue, LangList.SelectedValue, "visible")
        Dim lock As String = DB.GetNavBarItem(MenuItemList.SelectedValue, LangList.SelectedValue, "locked")


        ' Only the exact string "1" checks the box; any other value, including an empty one,
        ' leaves it unchecked.
        If visible = "1" Then
            visibleBox.Checked = True
        Else
            visibleBox.Checked = False
        End If
        If lock = "1" Then
            LockedBox.Checked = True
        Else
            LockedBox.Checked = False
        End If

        MenuBuilder(LangList.SelectedValue)

    End Sub

    Public Sub GetPageList()
        Dim DB As New DBFunc
        ' Clearing first, then adding the placeholder, keeps "-- Select below --" as the first
        ' entry after each reload.
        PageList.Items.Clear()
        Jalmera.Net.DatabaseUtility.Connection() = New SqlConnection(DB.GetConnectionString)
        Dim dr As SqlDataReader
        Dim sql As String
        sql = "SELECT * FROM TR_Content_Table WHERE ([LANG] = @lang)"
        Dim cmd As New SqlCommand(sql, DatabaseUtility.Connection)
        cmd.Parameters.AddWithValue("@lang", LangList.SelectedValue)
        cmd.Connection.Open()
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Dim emptyitem As New System.Web.UI.WebControls.ListItem
        emptyitem.Text = "-- Select below --"
        emptyitem.Value = "00empty"
        PageList.Items.Add(emptyitem)
        While dr.Read

            Dim found As Boolean = False
            Dim newListItem As New ListItem
            Dim existingListItem As New ListItem
            newListItem.Text = dr("Title").ToString
            newListItem.Value = dr("page").ToString
            ' The scan also compares against the placeholder, so a page whose value equals
            ' "00empty" would not be listed.
            For Each existingListItem In PageList.Items

                If newListItem.Value = existingListItem.Value Then
                    found = True
                End If
            Next

            If Not found Then

                PageList.Items.Add(newListItem)
            End If
        End While
        dr.Close()


    End Sub

    Protected Sub PageList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageList.SelectedIndexChanged
        ' The placeholder fills nothing. Otherwise, page "about" with language "en" gives
        ' "../default.aspx?page=about&lang=en" in the URL box; the URL is saved only when a save
        ' button is pressed.
        If PageList.SelectedValue <> "00empty" Then ' If it is not the blank item
            Dim url As String
            url = "../default.aspx?page=" & PageList.SelectedValue & "&lang=" & LangList.SelectedValue
            txtItemURL.Text = url
        End If
        MenuBuilder(LangList.SelectedValue)
    End Sub
End Class
