using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Base of the user controls that show one mapper's mappings in a page; it holds the mapper
    /// and raises ResultsChanged when the mappings change.
    /// </summary>
    public class MappingResultControl : UserControl
    {
        public event ResultsChangedEvent ResultsChanged;

        public MappingResultControl()
        {
        }

        public MappingResultControl(IGenericMapper mapper, string bannerText)
        {
            Mapper = mapper;
            Text = bannerText;
        }

        protected IGenericMapper Mapper { get; set; }

        protected void InvokeResultsChangedEvent()
        {
            if (ResultsChanged != null) ResultsChanged();
        }
    }
}
