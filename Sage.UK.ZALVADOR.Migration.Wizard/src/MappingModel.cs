/*
 * Page model listing the value mappers and turning them into a confirmation subtree with one child
 * per mapper. Each mapping shows as "source -> destination", and entries tagged "HiddenItem" are
 * left out.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class MappingModel : IPageContent, IPageContentToConfirm
    {
        public string PageName { get; set; }
        public List<IGenericMapper> Mappers { get; set; }

        public virtual TreeNode ContentToConfirm()
        {
            return BuildMappingsNode();
        }

        /// <summary>
        /// Returns null when there are no mappers, and PageContentHandler.BuildConfirmationInfoTree
        /// skips a null node. Mappers must not be null, or Count throws.
        /// </summary>
        private TreeNode BuildMappingsNode()
        {
            if (Mappers.Count == 0) return null;

            var ret = new TreeNode("#ConfirmationPage_Mappings#");
            foreach (var mapper in Mappers) ret.Nodes.Add(BuildCurrentMapperNode(mapper));
            
            return ret;
        }

        private TreeNode BuildCurrentMapperNode(IGenericMapper mapper)
        {
            // A mapper whose mappings are all hidden still appears, as a node with no children.
            var ret = new TreeNode(mapper.Name);
            foreach (var map in mapper.Mappings)
            {
                if (!map.Key.HasTag("HiddenItem"))
                    ret.Nodes.Add(string.Format("{0} -> {1}", map.Key.Description, map.Value.Description));
            }
            return ret;
        }
    }
}
