using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.Migration.Wizard;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Mapping model object for both chosen and selectable.
    /// </summary>
    public class S50MappingModel : MappingModel
    {
        /// <summary>
        /// Gets or sets the mapper.
        /// </summary>
        public IGenericMapper Mapper
        {
            // Throws if nothing has been set yet, because the list is empty.
            get
            {
                return base.Mappers[0];
            }

            // Setting does not replace anything: it appends, and the getter keeps returning the
            // first mapper.
            set
            {
                base.Mappers.Add(value);
            }
        }
    }
}
