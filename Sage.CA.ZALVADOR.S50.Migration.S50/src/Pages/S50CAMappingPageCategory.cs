/*
 * Sets up a ledger-account mapping page that keeps only nominal-code mappers. On entry it asks the
 * plugin manager for a nominal-code mapper, keeps the loaded content when that mapper is already
 * the first in the list, and otherwise replaces the content with the new mapper, applies its
 * default mapping and runs the base page setup.
 */
using System;
using System.Text;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public class S50CAMappingPageCategory : S50CAMappingPage
    {
        public S50CAMappingPageCategory()
        {
            Banner = ResourceUtil.GetString("MappingGrid_LedgerAccounts");
            BannerDesc = ResourceUtil.GetString("MappingGrid_AccountCategory_Instruction");
        }

        protected override bool IncludeMapper(Sage.UK.ZALVADOR.S50.Migration.Common.IGenericMapper mapper)
        {
            return mapper.Type == MapperType.NominalCodes;
        }

        public override void OnPageBegin()
        {
            var gm = this.PluginManager.GetNewMapper(MapperType.NominalCodes);
            // An unchanged mapper returns early, so the default mapping, base setup and message
            // are skipped and any existing mappings stay as they are.
            if (MapperLoaded)
            {
                if (gm == Content.Mappers[0])
                {
                    return;
                }
                else
                {
                    // A different mapper clears the list and resets the flag, so only the new
                    // mapper is listed.
                    Content.Mappers.Clear();
                    MapperLoaded = false;
                }
            }
            Content.Mappers.Add(gm);
            gm.ApplyDefaultMapping();

            base.OnPageBegin();
            SetMessage("#MappingGrid_AccountCategory_InfoMsg#", MessageType.Instruction);
        }
    }
}
