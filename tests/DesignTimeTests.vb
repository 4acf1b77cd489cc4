Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Reflection
Imports System.Runtime.Serialization

''' <summary>
''' The designers of the template control and of GalleryBuilder at design time. Mono's
''' ControlDesigner constructor is unimplemented, so the designers are made as
''' examples/DesignHost makes them.
''' </summary>
Public Class DesignTimeTests

    Private Shared Function CreateDesigner(Of T As ComponentDesigner)(ByVal component As IComponent) As T
        Dim designer As T = CType(FormatterServices.GetUninitializedObject(GetType(T)), T)
        GetType(ComponentDesigner).GetField("_component", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(designer, component)
        Return designer
    End Function

    <Fact>
    Public Sub DesignersShowHtmlAndVerbs()
        Dim gallery = CreateDesigner(Of PelneVex.Web.UI.Design.GalleryBuilderDesigner)(New PelneVex.Web.UI.WebControls.GalleryBuilder With {.ID = "GalleryBuilder1"})
        Check.Contains("id=""GalleryBuilder1_pnlThumbnails""", gallery.GetDesignTimeHtml())
        Check.IsTrue(String.Join(",", gallery.Verbs.Cast(Of DesignerVerb)().Select(Function(v) v.Text)) = "About GalleryBuilder,AutoFormat", "verbs")
        Check.Contains("Jalmera.Net.Template", CreateDesigner(Of Jalmera.Net.TemplateDesigner)(New Jalmera.Net.Template()).GetDesignTimeHtml())
    End Sub

End Class
