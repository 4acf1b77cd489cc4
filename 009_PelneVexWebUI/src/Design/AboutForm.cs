/*
 * Builds a fixed-size, screen-centred dialog: a label with GalleryBuilder's assembly version above
 * a full-width OK button that Enter also presses.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using PelneVex.Web.UI.WebControls;

namespace PelneVex.Web.UI.Design {

	/// <summary>
	/// The designer's "About GalleryBuilder" dialog: the control's name and its assembly's version.
	/// </summary>
	public class AboutForm : Form {

		public AboutForm() {
			Label about = new Label();
			about.Text = "GalleryBuilder\r\nVersion " + typeof(GalleryBuilder).Assembly.GetName().Version;
			about.Dock = DockStyle.Fill;
			about.TextAlign = ContentAlignment.MiddleCenter;
			Button ok = new Button();
			ok.Text = "OK";
			ok.DialogResult = DialogResult.OK;
			ok.Dock = DockStyle.Bottom;
			this.Text = "About GalleryBuilder";
			this.ClientSize = new Size(260, 110);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterScreen;
			// Fill goes in before Bottom since docking runs from the end of Controls back: the
			// button takes its strip, the label the rest.
			this.Controls.Add(about);
			this.Controls.Add(ok);
			this.AcceptButton = ok;
		}
	}
}
