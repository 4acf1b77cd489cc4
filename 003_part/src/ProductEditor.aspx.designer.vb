Partial Public Class admin_ProductEditor

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''Template1 control.
    '''</summary>
    Protected WithEvents Template1 As Global.Jalmera.Net.Template

    '''<summary>
    '''btn_EditProduct control.
    '''</summary>
    Protected WithEvents btn_EditProduct As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''btn_AddProduct control.
    '''</summary>
    Protected WithEvents btn_AddProduct As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LoginStatus1 control.
    '''</summary>
    Protected WithEvents LoginStatus1 As Global.System.Web.UI.WebControls.LoginStatus

    '''<summary>
    '''UpdateProgress1 control.
    '''</summary>
    Protected WithEvents UpdateProgress1 As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''Add_txt_ProductName control.
    '''</summary>
    Protected WithEvents Add_txt_ProductName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Add_txt_ProductDescription control.
    '''</summary>
    Protected WithEvents Add_txt_ProductDescription As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Add_txt_Price control.
    '''</summary>
    Protected WithEvents Add_txt_Price As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Add_txt_Currency control.
    '''</summary>
    Protected WithEvents Add_txt_Currency As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Add_btn_Submit control.
    '''</summary>
    Protected WithEvents Add_btn_Submit As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Add_Success control.
    '''</summary>
    Protected WithEvents Add_Success As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''View1 control.
    '''</summary>
    Protected WithEvents View1 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''Product_list control.
    '''</summary>
    Protected WithEvents Product_list As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''edit_ProductName control.
    '''</summary>
    Protected WithEvents edit_ProductName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''edit_ProductDescription control.
    '''</summary>
    Protected WithEvents edit_ProductDescription As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Edit_Price control.
    '''</summary>
    Protected WithEvents Edit_Price As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Edit_Currency control.
    '''</summary>
    Protected WithEvents Edit_Currency As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''edit_Submit control.
    '''</summary>
    Protected WithEvents edit_Submit As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''edit_success control.
    '''</summary>
    Protected WithEvents edit_success As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''View2 control.
    '''</summary>
    Protected WithEvents View2 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''MultiView1 control.
    '''</summary>
    Protected WithEvents MultiView1 As Global.System.Web.UI.WebControls.MultiView

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''tem_content control.
    '''</summary>
    Protected WithEvents tem_content As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
