// The documents and elements that the browser-engine stand-in (WebBrowser.cs) hands to Mono's
// WebBrowser control, read from an HtmlAgilityPack page. OuterHTML is written as IE writes it:
// upper-case tag names and attribute values without quotes. Members nothing calls throw
// NotSupportedException.
using System;
using System.Collections;
using System.Text;
using HtmlAgilityPack;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit
{
    public abstract class Node : INode
    {
        public override int GetHashCode() => base.GetHashCode();
        public override bool Equals(object obj) => base.Equals(obj);
        public INode InsertBefore(INode newChild, INode refChild) => throw new NotSupportedException();
        public INode ReplaceChild(INode newChild, INode oldChild) => throw new NotSupportedException();
        public INode RemoveChild(INode child) => throw new NotSupportedException();
        public INode AppendChild(INode child) => throw new NotSupportedException();
        public void FireEvent(string eventName) => throw new NotSupportedException();
        public void AttachEventHandler(string eventName, EventHandler handler) => throw new NotSupportedException();
        public void DetachEventHandler(string eventName, EventHandler handler) => throw new NotSupportedException();
        public void AttachEventHandler(string eventName, Delegate handler) => throw new NotSupportedException();
        public void DetachEventHandler(string eventName, Delegate handler) => throw new NotSupportedException();
        public IAttributeCollection Attributes { get => throw new NotSupportedException(); }
        public INodeList ChildNodes { get => throw new NotSupportedException(); }
        public INode FirstChild { get => throw new NotSupportedException(); }
        public INode LastChild { get => throw new NotSupportedException(); }
        public string LocalName { get => throw new NotSupportedException(); }
        public INode Next { get => throw new NotSupportedException(); }
        public IDocument Owner { get => throw new NotSupportedException(); }
        public INode Parent { get => throw new NotSupportedException(); }
        public INode Previous { get => throw new NotSupportedException(); }
        public NodeType Type { get => throw new NotSupportedException(); }
        public string Value { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public IntPtr AccessibleObject { get => throw new NotSupportedException(); }
        /// <summary>
        /// Nothing in this stub raises these events, unlike a real browser engine, which raises
        /// them when the user acts on the node.
        /// </summary>
        public event NodeEventHandler Click;
        public event NodeEventHandler DoubleClick;
        public event NodeEventHandler KeyDown;
        public event NodeEventHandler KeyPress;
        public event NodeEventHandler KeyUp;
        public event NodeEventHandler MouseDown;
        public event NodeEventHandler MouseEnter;
        public event NodeEventHandler MouseLeave;
        public event NodeEventHandler MouseMove;
        public event NodeEventHandler MouseOver;
        public event NodeEventHandler MouseUp;
        public event NodeEventHandler OnFocus;
        public event NodeEventHandler OnBlur;
    }

    public class Document : Node, IDocument
    {
        readonly HtmlDocument page = new HtmlDocument();
        readonly string url;
        // The seconds of the page's meta refresh, 0 without one.
        internal readonly int RefreshSeconds;

        internal Document(string html, string url)
        {
            page.LoadHtml(html);
            this.url = url;
            // Only the number before the first ';' is read, so content "5; url=next.html" gives 5.
            // A browser would then load the url= target, but here the WebBrowser's timer loads the
            // same page again. With several refresh tags the last one read sets the value, and one
            // that doesn't parse sets it back to 0, because TryParse writes 0 when it fails.
            foreach (var meta in page.DocumentNode.Descendants("meta"))
                if (string.Equals(meta.GetAttributeValue("http-equiv", ""), "refresh", StringComparison.OrdinalIgnoreCase))
                    int.TryParse(meta.GetAttributeValue("content", "").Split(';')[0].Trim(), out RefreshSeconds);
        }

        // The elements of that tag in document order.
        public IElementCollection GetElementsByTagName(string id)
        {
            var elements = new ElementCollection();
            // Unlike the DOM's getElementsByTagName, the result is a snapshot rather than a live
            // list. "*" matches no element instead of every one, because Descendants compares the
            // name as written. Each call wraps the nodes in new Element objects.
            foreach (var tag in page.DocumentNode.Descendants(id.ToLowerInvariant()))
                elements.Add(new Element(tag));
            return elements;
        }

        public string Url => url;
        public IAttribute CreateAttribute(string name) => throw new NotSupportedException();
        public IElement CreateElement(string tagName) => throw new NotSupportedException();
        public IElement GetElementById(string id) => throw new NotSupportedException();
        public IElement GetElement(int x, int y) => throw new NotSupportedException();
        public void Write(string text) => throw new NotSupportedException();
        public string InvokeScript(string script) => throw new NotSupportedException();
        public IElement Active { get => throw new NotSupportedException(); }
        public string ActiveLinkColor { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public IElementCollection Anchors { get => throw new NotSupportedException(); }
        public IElementCollection Applets { get => throw new NotSupportedException(); }
        public string Background { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public string BackColor { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public IElement Body { get => throw new NotSupportedException(); }
        public string Charset { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public string Cookie { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public IElement DocumentElement { get => throw new NotSupportedException(); }
        public IDocumentType DocType { get => throw new NotSupportedException(); }
        public string Domain { get => throw new NotSupportedException(); }
        public string ForeColor { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public IElementCollection Forms { get => throw new NotSupportedException(); }
        public IElementCollection Images { get => throw new NotSupportedException(); }
        public IDOMImplementation Implementation { get => throw new NotSupportedException(); }
        public string LinkColor { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public IElementCollection Links { get => throw new NotSupportedException(); }
        public IStylesheetList Stylesheets { get => throw new NotSupportedException(); }
        public string Title { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public string VisitedLinkColor { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public IWindow Window { get => throw new NotSupportedException(); }
        public event EventHandler LoadStopped;
    }

    public class Element : Node, IElement
    {
        readonly HtmlNode tag;

        internal Element(HtmlNode tag) => this.tag = tag;

        // IE's form of the markup: "<TD align=center>1</TD>". A value is quoted only when it holds
        // a space or a character that ends a bare value.
        static string IeHtml(HtmlNode tag)
        {
            if (tag.NodeType != HtmlNodeType.Element)
                return tag.OuterHtml;
            var html = new StringBuilder("<" + tag.Name.ToUpperInvariant());
            foreach (var attribute in tag.Attributes) {
                if (attribute.Value != "" && attribute.Value.IndexOfAny(" \"'=<>`".ToCharArray()) < 0)
                    html.Append(" " + attribute.Name + "=" + attribute.Value);
                else
                    html.Append(" " + attribute.Name + "=\"" + attribute.Value + "\"");
            }
            html.Append(">");
            foreach (var child in tag.ChildNodes)
                html.Append(IeHtml(child));
            if (!HtmlNode.IsEmptyElement(tag.Name))
                html.Append("</" + tag.Name.ToUpperInvariant() + ">");
            return html.ToString();
        }

        // The text without tags, entities decoded, trimmed.
        public string InnerText { get => HtmlEntity.DeEntitize(tag.InnerText).Trim(); set => throw new NotSupportedException(); }
        public string OuterHTML { get => IeHtml(tag); set => throw new NotSupportedException(); }
        public string TagName => tag.Name.ToUpperInvariant();
        public IElement AppendChild(IElement child) => throw new NotSupportedException();
        public void Blur() => throw new NotSupportedException();
        public void Focus() => throw new NotSupportedException();
        public bool HasAttribute(string name) => throw new NotSupportedException();
        public string GetAttribute(string name) => throw new NotSupportedException();
        public IElementCollection GetElementsByTagName(string id) => throw new NotSupportedException();
        public void ScrollIntoView(bool alignWithTop) => throw new NotSupportedException();
        public void SetAttribute(string name, string value) => throw new NotSupportedException();
        public IElementCollection All { get => throw new NotSupportedException(); }
        public IElementCollection Children { get => throw new NotSupportedException(); }
        public int ClientWidth { get => throw new NotSupportedException(); }
        public int ClientHeight { get => throw new NotSupportedException(); }
        public int ScrollHeight { get => throw new NotSupportedException(); }
        public int ScrollWidth { get => throw new NotSupportedException(); }
        public int ScrollLeft { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public int ScrollTop { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public int OffsetHeight { get => throw new NotSupportedException(); }
        public int OffsetWidth { get => throw new NotSupportedException(); }
        public int OffsetLeft { get => throw new NotSupportedException(); }
        public int OffsetTop { get => throw new NotSupportedException(); }
        public IElement OffsetParent { get => throw new NotSupportedException(); }
        public string InnerHTML { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public string OuterText { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public string Style { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public int TabIndex { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public bool Disabled { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public System.IO.Stream ContentStream { get => throw new NotSupportedException(); }
    }

    public class ElementCollection : ArrayList, IElementCollection
    {
        public new IElement this[int index] { get => (IElement)base[index]; set => throw new NotSupportedException(); }
        INode INodeList.this[int index] { get => (INode)base[index]; set => throw new NotSupportedException(); }
    }
}
