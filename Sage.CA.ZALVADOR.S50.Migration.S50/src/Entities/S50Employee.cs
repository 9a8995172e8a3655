/*
 * Describes one employee row read by the scanner. Each Field attribute names the source column
 * that a property is bound to. GetDefaultQuery supplies the SQL that selects those rows, looked up
 * by key through Utility.GetQueryStr. ActiveStatusString turns the Inactive flag into display
 * text.
 */
using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50Employee : IRecord
    {
        [Field("bSelected")]
        public bool Selected { get; set; }
        [Field("lId")]
        public int Id { get; set; }
        [Field("sName")]
        public string EmployeeName { get; set; }
        [Field("sEmail")]
        public string Email { get; set; }
        [Field("dtHire")]
        public DateTime? HiringDate { get; set; }
        [Field("nEmpType")]
        public int EmployeementStatus { get; set; }
        [Field("sPosition")]
        public string JobCategory { get; set; }
        [Field("nProvNum")]
        public int ProvNumber { get; set; }
        [Field("dtBirth")]
        public DateTime? DateOfBirth { get; set; }
        [Field("sGendr")]
        public string Gender { get; set; }
        [Field("sPhone1")]
        public string PhoneNumber1 { get; set; }
        [Field("sPhone2")]
        public string PhoneNumber2 { get; set; }
        [Field("sStreet1")]
        public string Address1 { get; set; }
        [Field("sStreet2")]
        public string Address2 { get; set; }
        [Field("sCity")]
        public string City { get; set; }
        [Field("sProvState")]
        public string Province { get; set; }
        [Field("sPostalZip")]
        public string PostalCode { get; set; }
        [Field("sCountry")]
        public string Country { get; set; }
        [Field("bInactive")]
        public bool Inactive { get; set; }
        [Field("dtTerm")]
        public DateTime? TerminationDate { get; set; }
        [Field("dYTDAmt")]
        public decimal YTDAmount { get; set; }
        /// <summary>
        /// Computed from Inactive and has no Field attribute, so no column feeds it; true gives
        /// "Inactive" and false gives "Active".
        /// </summary>
        public string ActiveStatusString
        {
            get { return Inactive?"Inactive":"Active"; }
        }

        /// <summary>
        /// The query carries no filter, so whatever rows the keyed SQL returns all become
        /// employees.
        /// </summary>
        public Query GetDefaultQuery()
        {
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_EMPLOYEES")
            };
        }
    }
}
