// Stand-in for the third-party OboutInc.TwoColorsMenu control, which no package registry serves.
// Only the members that the site's pages call: it renders the items as nested lists of links.
using System.Collections.Generic;
using System.Web;
using System.Web.UI;

namespace OboutInc.TwoColorsMenu
{
    public class Item
    {
        public string ID { get; set; }
        public string InnerHtml { get; set; }
        public string ParentID { get; set; }
        public string Url { get; set; }
        public string UrlTarget { get; set; }
    }

    public class TwoColorsMenu : Control
    {
        private readonly List<Item> _items = new List<Item>();

        public List<Item> Items { get { return _items; } }
        public string ColorBackground { get; set; }
        public string ColorFont { get; set; }
        public bool Vertical { get; set; }
        public bool RightToLeft { get; set; }
        public string Font { get; set; }
        public string FontParent { get; set; }

        protected override void Render(HtmlTextWriter writer)
        {
            writer.Write("<div id=\"" + ClientID + "\" class=\"TwoColorsMenu\" style=\"background-color:"
                + HttpUtility.HtmlAttributeEncode(ColorBackground) + ";color:" + HttpUtility.HtmlAttributeEncode(ColorFont)
                + ";direction:" + (RightToLeft ? "rtl" : "ltr") + "\">");
            RenderLevel(writer, null);
            writer.Write("</div>");
        }

        // An item is at the top level when it has no parent, or its parent is not in the list.
        private bool IsChildOf(Item item, Item parent)
        {
            if (parent != null)
                return item.ParentID == parent.ID;
            return string.IsNullOrEmpty(item.ParentID) || !_items.Exists(i => i.ID == item.ParentID);
        }

        private void RenderLevel(HtmlTextWriter writer, Item parent)
        {
            List<Item> level = _items.FindAll(i => i != parent && IsChildOf(i, parent));
            if (level.Count == 0)
                return;
            writer.Write("<ul style=\"list-style:none;margin:0;padding:0 0 0 " + (parent == null ? "0" : "1em") + "\">");
            foreach (Item item in level)
            {
                bool hasChildren = _items.Exists(i => i != item && i.ParentID == item.ID);
                writer.Write("<li style=\"display:" + (Vertical || parent != null ? "block" : "inline-block")
                    + ";padding:2px 6px;font-family:" + HttpUtility.HtmlAttributeEncode(hasChildren ? FontParent : Font) + "\">");
                if (string.IsNullOrEmpty(item.Url))
                    writer.Write("<span>" + item.InnerHtml + "</span>");
                else
                    writer.Write("<a href=\"" + HttpUtility.HtmlAttributeEncode(item.Url) + "\""
                        + (string.IsNullOrEmpty(item.UrlTarget) ? "" : " target=\"" + HttpUtility.HtmlAttributeEncode(item.UrlTarget) + "\"")
                        + " style=\"color:" + HttpUtility.HtmlAttributeEncode(ColorFont) + "\">" + item.InnerHtml + "</a>");
                RenderLevel(writer, item);
                writer.Write("</li>");
            }
            writer.Write("</ul>");
        }
    }
}
