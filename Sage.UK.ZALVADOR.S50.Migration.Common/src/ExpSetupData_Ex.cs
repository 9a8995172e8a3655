using System.Windows.Forms;
using System.Xml.Serialization;
using System.Data.SqlClient;
using Sage.UK.ZALVADOR.S50.Migration.Common;
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    [XmlRootAttribute("SetupData")]
    public partial class ExpSetupData : ExpBase
    {
    }
}
