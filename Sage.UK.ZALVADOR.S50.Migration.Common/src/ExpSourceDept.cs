/*
 * Gives a department record its XML form: a Department element carrying Id and Description as
 * attributes.
 */
using System.ComponentModel;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	//Department
	[XmlRoot("Department")]
	public class ExpSourceDept : ExpBase
	{
		[XmlAttribute()]
		public int Id { get; set; }

		[XmlAttribute()]
		public string Description { get; set; }
	}
}
