/*
 * Maps source nominal account codes, optionally combined with a department, to destination account
 * codes for a migration, and keeps a separate table of source department to numeric department.
 * Callers pass an account, a department and an optional XML mapping document; the source key is
 * the account plus the upper-cased department, and the destination is the account plus a
 * department suffix looked up in the mapping document. Both tables live in dictionaries that Clear
 * replaces, and the constructor calls it so they exist before any other call. The static
 * SageMigration flags and the three department switches decide whether departments take part.
 */
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml;
using System.Xml.Linq;
using System.Xml.XPath;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class AccountMapper
    {
        /// <summary>
        /// Source key (account plus upper-cased department) to destination code, stored after
        /// PadAccount; the first mapping added for a key is kept and later ones are ignored.
        /// </summary>
        private Dictionary<string, string> _codeMappingSrc2Dest;
        public Dictionary<string, short> MappedDepartments;

        public bool IgnoreDepartments { get; set; }

        public bool CreateDepartments { get; set; }

        public bool AppendDepartmentSuffix { get; set; }

        public void UpdateMappedDepartment(string source, short target)
        {
            // Inserts the pair, or overwrites the target when the source department is already
            // present, so repeated calls never throw on a duplicate key.
            if (MappedDepartments.ContainsKey(source))
            {
                MappedDepartments[source] = target;
            }
            else
            {
                MappedDepartments.Add(source, target);
            }
        }

        public short MappedDepartment(string dept)
        {
            // Returns 0 whenever departments are ignored, when suffixes are appended without
            // creating departments, or when the department has no entry, so 0 covers every "no
            // department" case.
            if (IgnoreDepartments) return 0;
            if (AppendDepartmentSuffix && !CreateDepartments) return 0;
            if (!MappedDepartments.ContainsKey(dept))
                return 0;
            return MappedDepartments[dept];
        }

        public bool SourceCodeExists(string sCode)
        {
            return _codeMappingSrc2Dest.ContainsKey(sCode);
        }

        public bool DestCodeExists(string sCode)
        {
            // Scans every stored value, so the check is linear in the number of mappings and
            // compares against the padded destination codes.
            return _codeMappingSrc2Dest.ContainsValue(sCode);
        }

        public string GetSageCode(string account, string department, XmlDocument docmapping)
        {
            // The key is built the same way as in AddMapping, so a code mapped earlier through
            // either path is found here.
            string srcCode = FormatAccountDepartment(account,department);

            // Without a mapping document the plain source key is returned and nothing is recorded.
            if (docmapping == null)
            {
                return srcCode;
            }

            // If the key already exists the earlier destination is returned, even when this call
            // would have produced a different suffix.
            AddMapping(srcCode, account + getDepartmentSuffix(department, docmapping));
            return _codeMappingSrc2Dest[srcCode];
        }

        public void AddMapping(string sourceaccount, string mappedaccount, string department, XmlDocument docmapping)
        {
            string srcCode = FormatAccountDepartment(sourceaccount, department);
            AddMapping(srcCode, mappedaccount + getDepartmentSuffix(department, docmapping));
        }
        
        private string FormatAccountDepartment(string account, string department)
        {
            //  Clean department.
            if (!SageMigration.MigrateDepartments) department = string.Empty;
            if (SageMigration.UseSageCOA && !AppendDepartmentSuffix) department = string.Empty;
            
            return account + department.ToUpper();
        }

        private void AddMapping(string srcCode, string destCode)
        {
            // Keeps the first destination seen for a source key; later calls with the same key
            // leave it unchanged.
            if (SourceCodeExists(srcCode)) return;
            _codeMappingSrc2Dest.Add(srcCode, destCode.PadAccount());
        }

        public void RemoveMapping(string srcCode, string destCode)
        {
            // Only the source key decides what is removed; the destination argument is not used.
            if (_codeMappingSrc2Dest.ContainsKey(srcCode))
            {
                _codeMappingSrc2Dest.Remove(srcCode);
            }
        }

        public AccountMapper()
        {
            Clear();
        }

        public void Clear()
        {
            // Both tables are replaced, not emptied, so any reference a caller held to the old
            // MappedDepartments stays on the old contents.
            _codeMappingSrc2Dest = new Dictionary<string, string>();
            MappedDepartments = new Dictionary<string, short>();
        }

        /// <summary>
        /// Extract the specific bit of information needed to get the suffix for a department
        /// </summary>
        private string getDepartmentSuffix(string dept, XmlDocument docMapping)
        {
            // No suffix when departments are not migrated, when the department is empty, or when
            // suffixes are switched off.
            if (!SageMigration.MigrateDepartments || string.IsNullOrEmpty(dept)) return string.Empty;
            if (!AppendDepartmentSuffix)
            {
                return string.Empty;
            }

            // Only the first three characters are used, padded with spaces. Example: "AB" becomes
            // "AB ", giving 65*65536 + 66*256 + 32 = 4276768, whose text is matched against a Key
            // attribute; an unmatched key yields an empty suffix.
            dept = dept.PadRight(3, ' ');
            int dKey = (System.Convert.ToChar(dept.Substring(0, 1)) * 65536);
            dKey += System.Convert.ToChar(dept.Substring(1, 1)) * 256;
            dKey += System.Convert.ToChar(dept.Substring(2, 1));
            // calculation of the unique depart. key in a decimal value
            return GetMappedValueByKey(docMapping, EMappingType.Departments, dKey.ToStr());
        }

        private XElement GetMappingByKey(XmlDocument mapping, EMappingType type, string key)
        {
            XElement matchingNode = null;

            if (mapping != null)
            {
                // The whole mapping document is reparsed into an XDocument on each lookup, and the
                // enum value is formatted by name to pick the MappingType element.
                XElement node = XDocument.Parse(mapping.InnerXml).XPathSelectElement(string.Format(CultureInfo.InvariantCulture, "//MappingType[@Type = '{0}']", type));
                if (node != null)
                {
                    // Searches all descendants of the first matching MappingType for an option
                    // item with the given Key.
                    matchingNode = node.XPathSelectElement(string.Format(CultureInfo.InvariantCulture, ".//DestinationOptionItem[@Key = '{0}']", key));
                }
            }

            return matchingNode;
        }

        private string GetMappedValueByKey(XmlDocument mapping, EMappingType type, string key)
        {
            XElement matchingNode = GetMappingByKey(mapping, type, key);
            if (matchingNode == null)
            {
                return string.Empty;
            }

            // The Description attribute of the matched item is the suffix text appended to the
            // account.
            return matchingNode.AttributeValue("Description");
        }

        public void WriteMappingInformation(string obalaccount, string suspaccount)
        {
            foreach(string key in _codeMappingSrc2Dest.Keys )
            {
                // Key "0" and any key containing "MISP" produce no message.
                if (key == "0" || key.Contains("MISP"))
                {
                    continue;
                }
                
                string value = _codeMappingSrc2Dest[key];
                
                // Keys equal to the opening balance or suspense account are reported as moving to
                // the mispostings account rather than to their stored destination.
                if (key == obalaccount)
                {
                    value = SageMigration.MispostingsAccount.ToStr();
                }

                if (key == suspaccount)
                {
                    value = SageMigration.MispostingsAccount.ToStr();
                }

                // One informational status line per remaining mapping, logged under the
                // chart-of-accounts area.
                Status.Info(StatusArea.COA, string.Format("Nominal Code {0} balances will appear under Nominal Code {1} in the new company.", key, value), 1751);
            }
        }
    }
}
