/*
 * Stores page content keyed by page name, so each page has at most one content object. Lookups for
 * blank or unknown names return a new NullPageModel rather than null. BuildConfirmationInfoTree
 * collects a node from each stored item that can confirm its content.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class PageContentHandler : IPageContentHandler
    {
        private Dictionary<string, IPageContent> _content;

        public PageContentHandler()
        {
            Init(new Dictionary<string, IPageContent>());
        }

        /// <summary>
        /// Keeps the given dictionary itself rather than a copy, so the caller and this handler see
        /// each other's changes. A null dictionary makes later calls throw.
        /// </summary>
        public PageContentHandler(Dictionary<string, IPageContent> content)
        {
            Init(content);
        }

        private void Init(Dictionary<string, IPageContent> content)
        {
            _content = content;
        }

        public void AddContent(IPageContent content)
        {
            if (content == null) return;
            var name = content.PageName;
            // Content with a blank name, such as NullPageModel, is ignored rather than stored.
            if (name.IsBlank()) return;
            if (!_content.ContainsKey(name))
                _content.Add(name, content);
            // A second item with the same page name replaces the first, so the last one added
            // wins.
            _content[name] = content;
        }

        public void DeleteContent(IPageContent content)
        {
            if (content == null) return;
            var name = content.PageName;
            if (name.IsBlank()) return;
            // Removes by name only, so any stored item with the same page name is removed, even if
            // it is a different object.
            if (_content.ContainsKey(name))
                _content.Remove(name);
        }

        public void ClearContent()
        {
            _content.Clear();
        }

        public IPageContent PageContent(string pageName)
        {
            if (pageName.IsBlank()) return new NullPageModel();
            if (!_content.ContainsKey(pageName)) return new NullPageModel();
            return _content[pageName];
        }

        /// <summary>
        /// Appends to the given root, or to a new empty one, in the dictionary's enumeration order.
        /// Items that do not implement IPageContentToConfirm, or that return null, add nothing.
        /// </summary>
        public TreeNode BuildConfirmationInfoTree(TreeNode rootNode)
        {
            if (rootNode == null) rootNode = new TreeNode();
            foreach (var content in _content.Values)
            {
                var p = content as IPageContentToConfirm;
                if (p != null)
                {
                    var contentNode = p.ContentToConfirm();
                    if (contentNode != null) rootNode.Nodes.Add(contentNode);
                }
            }
            return rootNode;
        }
    }
}
