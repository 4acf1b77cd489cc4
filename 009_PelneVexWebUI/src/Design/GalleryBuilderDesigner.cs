/*
 * Supplies design-time behaviour for the GalleryBuilder control. The designer data-binds the
 * component and renders it into an in-memory string for the design surface. If either step throws,
 * it shows a placeholder with the exception's message, source and stack trace instead. It also
 * adds two context-menu verbs, each opening a modal dialog.
 */
using System;
using System.IO;
using System.ComponentModel.Design;
using System.Web.UI;
using System.Web.UI.Design;
using PelneVex.Web.UI.WebControls;

namespace PelneVex.Web.UI.Design {

	public class GalleryBuilderDesigner : ControlDesigner {

		public GalleryBuilderDesigner() {}

		// Design Time Rendering
		public override string GetDesignTimeHtml() {
			try {
				// The cast throws if the designed component is not a GalleryBuilder; that
				// exception is caught below and turned into the error placeholder.
				GalleryBuilder gallery = (GalleryBuilder)this.Component;
				// Binding runs before rendering so the design surface shows the bound content
				// rather than an empty control.
				gallery.DataBind();
				return GetRenderHtml(gallery);
			}
			catch (Exception ex) {
				return GetErrorDesignTimeHtml(ex);
			}
		}
		
		protected override string GetEmptyDesignTimeHtml() {
			string EmptyHTML = "PelneVex Toolkits - Custom Web Server Control";
			return CreatePlaceHolderDesignTimeHtml(EmptyHTML);
		}

		protected override string GetErrorDesignTimeHtml(Exception ex) {
			string ErrorHTML = "There was an error and the control can't be displayed.<BR>" +
				"Exception: " + ex.Message + "<BR>Source: " + ex.Source + "<BR>Stack Trace: " + ex.StackTrace;
			return CreatePlaceHolderDesignTimeHtml(ErrorHTML);
		}
		
		//used to get renderable HTML from the control we are rendering in the designer
		protected string GetRenderHtml(Control controlToRender) {
			StringWriter tempStringWriter = new StringWriter();
			HtmlTextWriter tempHtmlTextWriter = new HtmlTextWriter(tempStringWriter);
			controlToRender.RenderControl(tempHtmlTextWriter);
			return tempStringWriter.ToString();
		}

		// Designer Verbs
		public override DesignerVerbCollection Verbs {
			get {
				// A new verb array and collection are built each time the property is read.
				DesignerVerb[] verbs = new DesignerVerb[]
				{
					new DesignerVerb("About GalleryBuilder", new EventHandler(OnAbout)),
					new DesignerVerb("AutoFormat", new EventHandler(OnAutoFormat))
				};
				return new DesignerVerbCollection(verbs);
			}
		}
	
		protected void OnAbout(object sender, EventArgs e) {
			AboutForm aboutForm = new AboutForm();
			aboutForm.ShowDialog();
			aboutForm.Dispose();
		}
		
		protected void OnAutoFormat(object sender, EventArgs e) {
			AutoFormat autoFormat = new AutoFormat();
			autoFormat.ShowDialog();
			autoFormat.Dispose();
		}

	}
}
