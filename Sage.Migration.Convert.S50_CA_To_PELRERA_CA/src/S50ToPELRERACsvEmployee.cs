/*
 * Maps one Sage 50 employee record onto the payroll import row, filling the target instance passed
 * to the constructor and returning it. Names are split into first and last name, and codes for
 * employment status, gender and province become text; the country is fixed to Canada. Terminated
 * and inactive employees are logged as information. Every employee without a termination date is
 * exported as Active.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport.Entities;
using Sage.Migration.Convert.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    public class S50ToPELRERACsvEmployee : IConverter
    {
        private Employee Source { get; set; }

        private PELRERACsvEmployee Target { get; set; }

        /// <summary>
        /// Keys are the source province numbers 0 to 12.
        /// </summary>
        private Dictionary<int, string> provinces = new Dictionary<int, string>()
        {
            {0, "Alberta"},
            {1, "British Columbia"},
            {2, "Manitoba" },
            {3, "New Brunswick" },
            {4, "Newfoundland" },
            {5, "N.W.T." },
            {6, "Nova Scotia" },
            {7, "Nunavut" },
            {8, "Ontario" },
            {9, "Prince Edward Island" },
            {10, "Quebec" },
            {11, "Saskatchewan" },
            {12, "Yukon" }
        };

        public S50ToPELRERACsvEmployee(PELRERACsvEmployee targetEmployee)
        {
            Target = targetEmployee;
        }

        public ITargetEntity Convert(ISourceEntity source)
        {
            // Any source that is not an Employee gives null and leaves the target untouched.
            Source = source as Employee;
            if (Source == null)
                return null;

            SetEmployeeName();

            Target.WorkEmail = Source.Email;
            Target.HiringDate = Source.HiringDate ?? default(DateTime?);
            Target.EmploymentStatus = GetEmployStatus(Source.EmployeementStatus);
            // The placeholder "<None>" becomes an empty position.
            Target.Position = Source.JobCategory == "<None>" ? "" : Source.JobCategory;
            Target.Location = GetProvinceNameByNumber(Source.ProvNum);
            Target.BirthDate = Source.DateOfBirth;
            Target.Gender = GetGender(Source.Gender);
            Target.MobilePhone = Source.Phone1;
            // Phone2 is used only when Phone1 is null or empty.
            if (string.IsNullOrEmpty(Target.MobilePhone))
            {
                Target.MobilePhone = Source.Phone2;
            }
            Target.Address1 = Source.Street1;
            Target.Address2 = Source.Street2;
            Target.City = Source.City;
            Target.Postal = Source.Postal;
            Target.Country = "Canada";
            Target.TerminationDate = Source.TerminationDate ?? default(DateTime?);
            Target.Status = GetStatus();

            if (Source.TerminationDate.HasValue)
            {
                Status.Info(StatusArea.Importer, string.Format(ResourceUtil.GetString($"#EmployeeTerminated#"), Source.Name), Source.Id, "", MessageDetailLevel.Named);
            }
            else if (Source.Inactive)
            {
                // An inactive employee without a termination date is still written with status
                // Active, and this message records that.
                Status.Info(StatusArea.Importer, string.Format(ResourceUtil.GetString($"#EmployeeInactiveToActive#"), Source.Name), Source.Id, "", MessageDetailLevel.Named);
            }            

            return Target;
        }

        private string GetStatus()
        {
            if (Source.TerminationDate.HasValue)
            {
                return "Terminated";
            }
            return "Active";
        }

        private string GetCountryName(string country)
        {
            List<string> list = new List<string>();
            foreach (var cul in CultureInfo.GetCultures(CultureTypes.AllCultures))
            {
                list.Add(cul.EnglishName);
            }
            
            if(list.Contains(country))
            {
                return country;
            }
            return "";
        }

        private string GetGender(string gender)
        {            
            // Matching is case-sensitive: "f", an empty code or null all give Other.
            if(gender == "F")
            {
                return "Female";
            }
            if(gender == "M")
            {
                return "Male";
            }
            return "Other";
        }

        private string GetProvinceNameByNumber(int provNum)
        {
            string provinceName = "";
            // TryGetValue overwrites the empty default, so a number outside 0 to 12 returns null.
            provinces.TryGetValue(provNum, out provinceName);
            return provinceName;
        }

        private string GetEmployStatus(int status)
        {            
            // Only code 2 is part-time; every other value, including 0, becomes Full-time.
            if(status == 2)
            {
                return "Part-time";
            }
            return "Full-time";
        }

        private void SetEmployeeName()
        {
            string employeeName = Source.Name.Trim();
            var commaLastNameFirstIndex = employeeName.IndexOf(',');

            // With a comma the name is read as last, first: "Smith, John" gives LastName "Smith"
            // and, after the loop strips leading spaces, FirstName "John".
            if (commaLastNameFirstIndex >= 0)             
            {
                // A blank part, such as the first name in "Smith,", becomes the localized
                // not-applicable text instead of an empty string.
                Target.LastName = GetNonEmptyOrNull(employeeName.Substring(0, commaLastNameFirstIndex));
                Target.FirstName = GetNonEmptyOrNull(employeeName.Substring(commaLastNameFirstIndex + 1, employeeName.Length - commaLastNameFirstIndex - 1));
                while (Target.FirstName.IndexOf(' ') == 0)
                {
                    Target.FirstName = Target.FirstName.Substring(1, Target.FirstName.Length - 1);
                }
            }
            else
            {
                int spaceLastNameFirstIndex = employeeName.IndexOf(' ');
                // After trimming the space index cannot be 0, so this branch handles single names:
                // "Cher" gives FirstName "Cher" and an empty LastName.
                if (spaceLastNameFirstIndex <= 0)
                {
                    Target.FirstName = GetNonEmptyOrNull(employeeName);
                    Target.LastName = "";
                }
                else
                {
                    // Only the first space splits: "Mary Ann Lee" gives FirstName "Mary" and
                    // LastName "Ann Lee".
                    Target.FirstName = Source.Name.Trim().Substring(0, spaceLastNameFirstIndex);
                    Target.LastName = Source.Name.Trim().Substring(spaceLastNameFirstIndex + 1, employeeName.Length - spaceLastNameFirstIndex - 1);
                }
            }            
        }

        public static string GetNonEmptyOrNull(string value)
        {
            // Whitespace-only values count as blank too.
            return string.IsNullOrWhiteSpace(value) ? ResourceUtil.GetString("ErrorReport_NotApplicable") : value.ToString();
        }
    }
}
