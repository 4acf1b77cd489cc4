/*
 * Builds a fixed-size, screen-centred dialog listing three format names, the first preselected,
 * above a bottom strip holding OK and Cancel, which Enter and Escape also press.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace PelneVex.Web.UI.Design {

	/// <summary>
	/// The designer's "AutoFormat" dialog: a list of formats to pick from, with OK and Cancel.
	/// </summary>
	public class AutoFormat : Form {

		public AutoFormat() {
			ListBox formats = new ListBox();
			formats.Items.AddRange(new object[] { "Default", "Classic", "Simple" });
			formats.SelectedIndex = 0;
			formats.Dock = DockStyle.Fill;
			FlowLayoutPanel buttons = new FlowLayoutPanel();
			// Right-to-left flow puts the first-added Cancel at the right edge and OK to its left.
			buttons.FlowDirection = FlowDirection.RightToLeft;
			buttons.Dock = DockStyle.Bottom;
			buttons.Height = 34;
			Button cancel = new Button();
			cancel.Text = "Cancel";
			cancel.DialogResult = DialogResult.Cancel;
			Button ok = new Button();
			ok.Text = "OK";
			ok.DialogResult = DialogResult.OK;
			buttons.Controls.Add(cancel);
			buttons.Controls.Add(ok);
			this.Text = "AutoFormat";
			this.ClientSize = new Size(240, 160);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterScreen;
			// Added before the Bottom strip, so the strip docks first and the list fills the rest.
			this.Controls.Add(formats);
			this.Controls.Add(buttons);
			this.AcceptButton = ok;
			this.CancelButton = cancel;
		}
	}
}
