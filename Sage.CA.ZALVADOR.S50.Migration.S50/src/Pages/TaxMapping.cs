/*
 * Shows the mapping page for Canadian tax rates. The filter admits only the tax-rate mapper. On
 * first entry the page hands the handler's contents to the converter, fetches that mapper,
 * registers it and applies its default mapping, and only then runs the base page setup.
 */
using System;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Control = System.Windows.Forms.Control;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public class TaxMapping : S50CAMappingPage
    {
        public TaxMapping()
        {
            Banner = ResourceUtil.ReplaceString("#MappingGrid_TaxProfile#");
            BannerDesc = ResourceUtil.ReplaceString("#MappingGrid_TaxProfile_Instruction#");
        }

        protected override bool IncludeMapper(IGenericMapper mapper)
        {
            return mapper.Type == MapperType.TaxRatesForCanada;
        }
        public override void OnPageBegin()
        {
            // Later visits return at once, so the mapper isn't added or defaulted twice and the
            // base setup doesn't rerun.
            if (MapperLoaded)
            {
                return;
            }
            PluginManager.Converter.Contents = Handler.Contents;

            IGenericMapper mapper = PluginManager.GetMapper(MapperType.TaxRatesForCanada);
            Content.Mappers.Add(mapper);

            mapper.ApplyDefaultMapping();

            base.OnPageBegin();
        }
    }
}
