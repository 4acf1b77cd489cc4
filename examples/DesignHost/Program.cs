// Does the part of the IDE that hosts the designers, which is not here: hands the controls to
// their designers, prints the design-time HTML and opens each designer verb's dialog, closing it
// after a moment. Run it under Xvfb: see the README.
// Mono's System.Design leaves ControlDesigner's constructor and Initialize unimplemented (they
// throw), so the designers are created without running them and given their component as
// Initialize would.
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Reflection;
using System.Runtime.Serialization;
using System.Windows.Forms;
using Jalmera.Net;
using PelneVex.Web.UI.Design;
using PelneVex.Web.UI.WebControls;

public static class DesignHost
{
    static T CreateDesigner<T>(IComponent component) where T : ComponentDesigner
    {
        T designer = (T)FormatterServices.GetUninitializedObject(typeof(T));
        typeof(ComponentDesigner).GetField("_component", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(designer, component);
        return designer;
    }

    [STAThread]
    public static void Main()
    {
        GalleryBuilderDesigner galleryDesigner = CreateDesigner<GalleryBuilderDesigner>(new GalleryBuilder { ID = "GalleryBuilder1" });
        Console.WriteLine(galleryDesigner.GetDesignTimeHtml());

        foreach (DesignerVerb verb in galleryDesigner.Verbs)
        {
            Timer close = new Timer { Interval = 1500 };
            close.Tick += delegate
            {
                close.Stop();
                Form dialog = Application.OpenForms[Application.OpenForms.Count - 1];
                Console.WriteLine("Verb \"" + verb.Text + "\" opened the dialog \"" + dialog.Text + "\"");
                dialog.Close();
            };
            close.Start();
            verb.Invoke();
        }

        Console.WriteLine(CreateDesigner<TemplateDesigner>(new Template()).GetDesignTimeHtml());
    }
}
