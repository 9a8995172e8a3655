/*
 * Describes one employee record for the migration import. Each public property carries an
 * ApiFieldHeader that pairs a readable label with a dotted Employee key. The CacheableEntityBase
 * overrides give the entity its display name, its order number and its identifier. Hiring and
 * termination dates are nullable, so they can be absent, while birth date always holds a value.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport.Entities
{
    public class PELRERACsvEmployee : CacheableEntityBase
    {
        public override string DisplayName()
        {
            return "Empoyee";
        }

        /// <summary>
        /// Returns the fixed value 0, which places this entity at slot zero among entities that
        /// override this method.
        /// </summary>
        public override int DisplayOrderNumber()
        {
            return 0;
        }

        /// <summary>
        /// The identifier is the first name alone, so two rows with the same first name report the
        /// same EntityId.
        /// </summary>
        public override string EntityId()
        {
            return FirstName;
        }

        /// <summary>
        /// The first argument is the readable label and the second is the dotted Employee key;
        /// every property below follows this same pairing.
        /// </summary>
        [ApiFieldHeader("First Name", "Employee.FirstName")]
        public string FirstName { get; set; }

        [ApiFieldHeader("Last Name", "Employee.LastName")]
        public string LastName { get; set; }

        [ApiFieldHeader("Work email", "Employee.WorkEmail")]
        public string WorkEmail { get; set; }

        [ApiFieldHeader("Password", "Employee.Password")]
        public string Password { get; set; }

        /// <summary>
        /// Nullable, so a row with no start date keeps null rather than a default date.
        /// </summary>
        [ApiFieldHeader("Employment start date", "Employee.HiringDate")]
        public DateTime? HiringDate { get; set; }

        [ApiFieldHeader("Employment Status", "Employee.EmploymentStatus")]
        public string EmploymentStatus { get; set; }

        [ApiFieldHeader("Position", "Employee.Position")]
        public string Position { get; set; }

        [ApiFieldHeader("Employee #", "Employee.EmployeeNo.")]
        public string EmployeeNumber { get; set; }

        [ApiFieldHeader("Reports to", "Employee.ReportsTo")]
        public string ReportsTo { get; set; }

        [ApiFieldHeader("Time off approved by", "Employee.ApprovedBy")]
        public string ApprovedBy { get; set; }

        [ApiFieldHeader("Location", "Employee.Location")]
        public string Location { get; set; }

        /// <summary>
        /// Not nullable, so when it is never set it holds default(DateTime), which is
        /// DateTime.MinValue, rather than null.
        /// </summary>
        [ApiFieldHeader("Date of birth", "Employee.BirthDate")]
        public DateTime BirthDate { get; set; }

        [ApiFieldHeader("Gender", "Employee.Gender")]
        public string Gender { get; set; }

        [ApiFieldHeader("Marital Status", "Employee.MaritalStatus")]
        public string MaritalStatus { get; set; }

        [ApiFieldHeader("Nationality", "Employee.Nationality")]
        public string Nationality { get; set; }

        [ApiFieldHeader("Mobile phone #", "Employee.MobilePhone")]
        public string MobilePhone { get; set; }

        [ApiFieldHeader("Address 1", "Employee.Address1")]
        public string Address1 { get; set; }

        [ApiFieldHeader("Address 2", "Employee.Address2")]
        public string Address2 { get; set; }

        [ApiFieldHeader("City", "Employee.City")]
        public string City { get; set; }

        [ApiFieldHeader("Postal Code", "Employee.Postal")]
        public string Postal { get; set; }

        [ApiFieldHeader("Country", "Employee.Country")]
        public string Country { get; set; }

        [ApiFieldHeader("Emergency contact - Full name", "Employee.ContactName")]
        public string ContactName { get; set; }

        [ApiFieldHeader("Emergency contact - Relation", "Employee.ContactRelation")]
        public string ContactRelation { get; set; }

        [ApiFieldHeader("Emergency contact - Mobile phone #", "Employee.ContactPhone")]
        public string ContactPhone { get; set; }

        [ApiFieldHeader("Emergency contact - Email", "Employee.ContactEmail")]
        public string ContactEmail { get; set; }

        [ApiFieldHeader("Status", "Employee.Status")]
        public string Status { get; set; }

        /// <summary>
        /// Nullable like HiringDate, so a row with no termination date keeps null.
        /// </summary>
        [ApiFieldHeader("Termination date", "Employee.TerminationDate")]
        public DateTime? TerminationDate { get; set; }
    }
}
