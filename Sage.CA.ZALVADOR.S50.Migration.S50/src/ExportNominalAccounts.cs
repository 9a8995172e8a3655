/*
 * Writes the GLAccounts section by writing one NominalAccount XML element per scanned nominal
 * account record to the export writer. ExportEntities hands off to AddGLAccounts, which first
 * reads the MigrationOptions mapper on the options page to decide whether inactive accounts are
 * left out. It then scans the accounts and maps each record before writing it. The count it
 * returns covers every record seen, not only those written.
 */
using System;
using System.Windows.Forms;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using System.Collections.Generic;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Xml.Linq;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class ExportNominalAccounts : S50ExporterBase
    {
        private readonly IPageContentHandler _pageContent;

        public ExportNominalAccounts(IExportWriter writer, XmlDocument docMapping, IPageContentHandler pageContent)
            : base(writer,docMapping)
        {
            _pageContent = pageContent;
        }

        public override string SectionName
        {
            get { return "GLAccounts"; }
        }

        public override StatusArea StatusArea
        {
            get { return StatusArea.ExportGLAccounts; }
        }

        protected override int ExportEntities()
        {
            return AddGLAccounts(); 
        }

        /// <summary>
        /// Writes one element for each GL account. Inactive accounts are skipped when the wizard
        /// answer says so, but they are still counted.
        /// </summary>
        private int AddGLAccounts()
        {
            var mapInactive = false;

            // The page content is cast with as, so content that is not a MappingModel gives null
            // here and the foreach throws before anything is written.
            foreach (var mapper in (_pageContent.PageContent(S50PageName.PAGE_OPTION) as MappingModel).Mappers)
            {
                if (mapper.Type == MapperType.MigrationOptions)
                {
                    foreach (var key in mapper.Mappings.Keys)
                    {
                        // If several keys match the Accounts question, the last one visited sets
                        // mapInactive.
                        if (key.Key.Equals(Mapping.EQuestionIds.Accounts.ToString()))
                        {
                            // The answer key is converted with Convert.ToInt32, so a non-numeric
                            // key throws; any answer other than the AllAccounts_None code leaves
                            // inactive accounts in the output.
                            mapInactive = Mapping.MigrationOptions.AllAccounts_None.ToShort() == Convert.ToInt32(mapper.Mappings[key].Key);
                        }
                    }
                }
            }

            var glAccountCount = 0;      
            Status.StepUpdate(ResourceUtil.GetString("Progress_AddingAccounts"), "");
            if (_docMapping != null)
            {
                IEnumerable<S50NominalAccount> nominalAccounts = null;
                if (GetEntities<S50NominalAccount>(ref nominalAccounts) == PreScan.NoData)
                {
                    // With no data this returns -1, which differs from the other exporters.
                    return -1;
                }

                foreach (var nominalAccount in nominalAccounts)
                {
                    // A skipped account still adds to the count, so the returned total includes
                    // accounts that were not written.
                    if (mapInactive && nominalAccount.Inactive)
                    {
                        glAccountCount++;
                        continue;
                    }

                    // Each record gets a fresh NominalAccount, is mapped, then written straight to
                    // the underlying writer, so element order follows the scan order.
                    var accElement = new NominalAccount();
                    accElement.MapRecord(nominalAccount);
                    accElement.ToXml(_writer.Writer);
                    glAccountCount++;

                }
            }

            // When _docMapping is null, no accounts are read and 0 is returned.
            return glAccountCount;
        }

        private IEnumerable<XElement> GetDefaultAccounts(XmlDocument xmlDoc)
        {
            return Utility.GetXmlNodes(xmlDoc,
              string.Format("{0}/MappingTypes/MappingType[@Type='DefaultAccounts']/DestinationOptions/DestinationOptionItem"
              , "Mappings"));
        }
    }
}
