/*
 * Collects hidden fields via Add, then Post replaces the current response with an auto-submitting
 * form that posts them to Url, so Url and every Add must come before Post.
 */
using System.Text;
using System.Web;

namespace Rennonex
{
    /// <summary>
    /// Simple class to make forms posts to external websites,
    /// using either an HTML form or JavaScript.
    /// </summary>
    public class FormPost
    {
        private string _url;
        private StringBuilder _sb;

        public FormPost()
        {
            _sb = new StringBuilder();
        }
        public string Url
        {
            set { _url = value; }
        }
        public void Add(string varName, string varValue)
        {
            _sb.Append("<input type=\"hidden\" name=\"");
            // Encoding stops quotes or brackets in names and values from breaking the attribute.
            _sb.Append(HttpUtility.HtmlAttributeEncode(varName));
            _sb.Append("\" value=\"");
            _sb.Append(HttpUtility.HtmlAttributeEncode(varValue));
            _sb.Append("\">");
        }
        public void Post()
        {
            HttpContext.Current.Response.Clear();
            StringBuilder iSB = new StringBuilder();
            iSB.Append("<html><body onLoad=\"document.forms[0].submit();\">");
            iSB.Append("<form action=\"");
            iSB.Append(HttpUtility.HtmlAttributeEncode(this._url));
            iSB.Append("\" method=\"post\">");
            iSB.Append(_sb.ToString());
            // Without script support the onLoad submit cannot run, so a manual Continue button is
            // shown.
            if (HttpContext.Current.Request.Browser.JavaScript == false)
                iSB.Append("<center><input type=\"submit\" value=\"Continue\"></center>");
            iSB.Append("</form></body></html>");
            HttpContext.Current.Response.Write(iSB.ToString());
            // Ending the response keeps further page output out of the generated page.
            HttpContext.Current.Response.End();
        }

    }
}
