/*
 * Describes electronic submission settings as an ESubmissionSettings XML element, with Id and
 * ExpRef as attributes and the remaining values as child elements.
 */
using System.ComponentModel;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	//Submission Settings
	[XmlRoot("ESubmissionSettings")]
	public class ExpSubmissionSettings : ExpBase
	{
		[XmlAttribute()]
		public int Id { get; set; }

		[XmlAttribute()]
        [DefaultValue("")]
		public string ExpRef { get; set; }

		/// <summary>
		/// Because of DefaultValue, XmlSerializer skips members whose value equals the empty
		/// string, so blank fields are left out of the output.
		/// </summary>
		[DefaultValue("")]
		public string Email { get; set; }

		[DefaultValue("")]
		public string Fax { get; set; }

		[DefaultValue("")]
		public string Forenames { get; set; }

		[DefaultValue("")]
		public string Password { get; set; }

		[DefaultValue("")]
		public string Salutation { get; set; }

		[DefaultValue(0)]
		public byte Sendertype { get; set; }

        /// <summary>
        /// With no DefaultValue, this flag is written on every serialization, even when false.
        /// </summary>
        public bool Submitasagent { get; set; }

		[DefaultValue("")]
		public string Surname { get; set; }

		[DefaultValue("")]
		public string Taxofficenumber { get; set; }

		[DefaultValue("")]
		public string Taxofficereference { get; set; }

		[DefaultValue("")]
		public string Telephone { get; set; }

		[DefaultValue("")]
		public string Userid { get; set; }
	}
}
