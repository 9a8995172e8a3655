/*
 * Runs as a completion action that opens a dialog over the source and target trial balance data.
 * The host must call PassInPlugins and PassInContents before Run, because Run uses both plugins
 * and the content handler without null checks. The nominal account mapper from the Mappings page
 * is also passed to the dialog when it is available.
 */
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.EntityProviders;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ShowTrialBalances : ICompletionActionWithPlugins, ICompletionActionWithContents
    {
        private ISourcePlugin _sourcePlugin;
        private ITargetPlugin _targetPlugin;
        private IPageContentHandler _contentsHandler;

        public void PassInPlugins(ISourcePlugin sourcePlugin, ITargetPlugin targetPlugin)
        {
            _sourcePlugin = sourcePlugin;
            _targetPlugin = targetPlugin;
        }

        public void PassInContents(IPageContentHandler contentsHandler)
        {
            _contentsHandler = contentsHandler;
        }

        public void Run()
        {
            var exportListSource = _sourcePlugin.AsExportPlugin().GetDataProvider(MapperType.TrialBalanceValues);
            var exportTrialBalanceTarget = _targetPlugin.AsImportPlugin().GetDataProvider(MapperType.TrialBalanceValues);

            // Gives null when the Mappings page is not a MappingModel or has no mapper named
            // Nominal Account, and the dialog receives that null.
            var nominalAccountMapper = _contentsHandler.PageContent("Mappings") is Sage.UK.ZALVADOR.Migration.Wizard.MappingModel contents
                ? contents.Mappers.FirstOrDefault(m => m.Name == "Nominal Account") : null;
            // These casts throw InvalidCastException if a plugin does not implement
            // IPluginProperties.
            var targetPluginName = ((IPluginProperties)_targetPlugin.AsImportPlugin()).PluginShortName;
            var sourcePluginName = ((IPluginProperties)_sourcePlugin.AsExportPlugin()).PluginShortName;

            using (var frm = new frmTrialBalances(exportListSource, exportTrialBalanceTarget, nominalAccountMapper, sourcePluginName,
                       targetPluginName))
            {
                // Blocks until the user closes the modal dialog; the using block then disposes the
                // form.
                frm.ShowDialog();
            }
        }
    }
}
