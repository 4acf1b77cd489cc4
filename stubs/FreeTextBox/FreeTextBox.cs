// Stand-in for the third-party FreeTextBoxControls.FreeTextBox rich text editor, which no package
// registry serves. Only the members that the page editor calls: a text area whose posted text
// comes back in Text.
using System.Collections.Specialized;
using System.Web;
using System.Web.UI;

namespace FreeTextBoxControls
{
    public class FreeTextBox : Control, IPostBackDataHandler
    {
        public string Text
        {
            get { return (string)ViewState["Text"] ?? ""; }
            set { ViewState["Text"] = value; }
        }

        public string ImageGalleryPath { get; set; }

        protected override void Render(HtmlTextWriter writer)
        {
            writer.Write("<textarea id=\"" + ClientID + "\" name=\"" + UniqueID + "\" rows=\"20\" cols=\"80\">"
                + HttpUtility.HtmlEncode(Text) + "</textarea>");
        }

        public bool LoadPostData(string postDataKey, NameValueCollection postCollection)
        {
            Text = postCollection[postDataKey];
            return false;
        }

        public void RaisePostDataChangedEvent()
        {
        }
    }
}
