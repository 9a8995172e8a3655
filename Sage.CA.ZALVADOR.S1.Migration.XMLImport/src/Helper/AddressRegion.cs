/*
 * Holds a fixed table of Canadian provinces and territories and US states and territories, each
 * with a two-letter id, full name, alternate spellings and a country code, and resolves free-text
 * province values to those ids. The table is built lazily: the first lookup collects every public
 * static AddressRegion field by reflection into a shared list, and each later lookup scans that
 * list. GetProvince adds reporting and falls back to the company province when nothing matches.
 */
using System;
using System.Collections.Generic;
using System.Reflection;

using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper
{
    /// <summary>
    /// Instances are either the static entries below, built through the protected constructor, or
    /// empty ones from the public constructor; InitConstants collects only this class's public
    /// static AddressRegion fields for lookups.
    /// </summary>
    public class AddressRegion
    {
        /// <summary>
        /// Two-letter code returned by lookups, such as "ON".
        /// </summary>
        public string Id { get; set; }
        public string Name { get; set; }
        /// <summary>
        /// Country code, "CA" or "US" for the table entries; lookups do not read it.
        /// </summary>
        public string Country { get; set; }
        /// <summary>
        /// Alternate names matched by FindByAny after the id and full name; null means no
        /// alternates, and only a subclass or the protected constructor can set it.
        /// </summary>
        public string[] AltDisplayAs { get; protected set; }

        public AddressRegion()
        {

        }

        /// <summary>
        /// Used for the table entries; the arrays are stored as given, and null is allowed for
        /// altDisplayAs.
        /// </summary>
        protected AddressRegion(string id, string fullName, String[] altDisplayAs, string country)
        {
            this.Id = id;
            this.Name = fullName;
            this.Country = country;
            this.AltDisplayAs = altDisplayAs;
        }

        //Canadian Provinces & Territories
        public static readonly AddressRegion AB = new AddressRegion("AB", "Alberta", new [] { "Alta.", "Alb.", "Alb", "A B", "AB.", "Alta", "A B.", "A. B.", "A.B." }, "CA");
        /// <summary>
        /// Canadian alternates include French names, abbreviations and spacing or punctuation
        /// variants; matching is exact apart from optional case, so each variant must be listed,
        /// such as "B.C" and "B C.".
        /// </summary>
        public static readonly AddressRegion BC = new AddressRegion("BC", "British Columbia", new [] { "Colombie-Britannique", "Colombie Britannique", "B.C.", "C.-B.", "B.C", "BC.", "CB", "C.B.", "C-B", "B C", "C B", "BC.", "CB.", "B. C.", "C -B", "B C." }, "CA");
        public static readonly AddressRegion MB = new AddressRegion("MB", "Manitoba", new [] { "Man.", "Man", "M B", "MB.", "M.B.", "M B." }, "CA");
        public static readonly AddressRegion NB = new AddressRegion("NB", "New Brunswick", new [] { "Nouveau-Brunswick", "Nouveau Brunswick", "N.B.", "N.-B.", "N B", "NB.", "N. B.", "N B." }, "CA");
        public static readonly AddressRegion NL = new AddressRegion("NL", "Newfoundland and Labrador", new [] { "Newfoundland", "Terre-Neuve", "Terre-Neuve et Labrador", "N.L.", "T.-N.-L.", "Nfld.", "T.-N.", "N L", "T N", "T N L", "NL.", "TN.", "TNL.", "Nfld", "N L.", "T -N" }, "CA");
        public static readonly AddressRegion NS = new AddressRegion("NS", "Nova Scotia", new [] { "Nouvelle-Écosse", "Nouvelle Écosse", "N.S.", "N.-É.", "N S", "N E", "NS.", "NE.", "N S.", "N. S." }, "CA");
        public static readonly AddressRegion NT = new AddressRegion("NT", "Northwest Territories", new [] { "NorthwestTerritories", "Territoires du Nord-Ouest", "N.W.T.", "T.N.-O.", "NWT", "N T", "T N O", "NT.", "TNO.", "N W T", "N T." }, "CA");
        /// <summary>
        /// "Nt" here equals the id of Northwest Territories when case is ignored; such a value
        /// resolves to whichever of the two regions the scan reaches first.
        /// </summary>
        public static readonly AddressRegion NU = new AddressRegion("NU", "Nunavut", new [] { "Nvt.", "Nt", "N U", "NU." }, "CA");
        public static readonly AddressRegion ON = new AddressRegion("ON", "Ontario", new [] { "Ont.", "Ont", "O N", "ON.", "O N.", "O.N." }, "CA");
        public static readonly AddressRegion PE = new AddressRegion("PE", "Prince Edward Island", new [] { "Île-du-Prince-Édouard", "P.E.I.", "Î.-P.-É.", "PEI", "P E", "I P E", "PE.", "IPE.", "P E I" }, "CA");
        public static readonly AddressRegion QC = new AddressRegion("QC", "Québec", new [] { "Quebec", "Que.", "Que", "PQ", "P.Q.", "Q C", "P Q", "QC.", "PQ.", "Q C.", "Q.C.", "Q.C." }, "CA");
        public static readonly AddressRegion SK = new AddressRegion("SK", "Saskatchewan", new [] { "Sask.", "Sask", "S K", "SK.", "S K.", "S.K" }, "CA");
        public static readonly AddressRegion YT = new AddressRegion("YT", "Yukon", new [] { "Yuk.", "Yn", "Y T", "YT.", "YK", "Yuk", "Y T.", "Y.T." }, "CA");

        //United States
        public static readonly AddressRegion AL = new AddressRegion("AL", "Alabama", null, "US");
        /// <summary>
        /// US entries mostly have no alternates and so match only by id or full name; some carry a
        /// French name.
        /// </summary>
        public static readonly AddressRegion AK = new AddressRegion("AK", "Alaska", null, "US");
        public static readonly AddressRegion AS = new AddressRegion("AS", "American Samoa", new [] { "Samoa américaine" }, "US");
        public static readonly AddressRegion AZ = new AddressRegion("AZ", "Arizona", null, "US");
        public static readonly AddressRegion AR = new AddressRegion("AR", "Arkansas", null, "US");
        /// <summary>
        /// California's id "CA" is also the country code used for Canada, so FindByAny("CA")
        /// resolves to California.
        /// </summary>
        public static readonly AddressRegion CA = new AddressRegion("CA", "California", new [] { "Californie" }, "US");
        public static readonly AddressRegion CO = new AddressRegion("CO", "Colorado", null, "US");
        public static readonly AddressRegion CT = new AddressRegion("CT", "Connecticut", null, "US");
        public static readonly AddressRegion DE = new AddressRegion("DE", "Delaware", null, "US");
        public static readonly AddressRegion DC = new AddressRegion("DC", "District of Columbia", new [] { "District de Columbia" }, "US");
        public static readonly AddressRegion FM = new AddressRegion("FM", "Federated States of Micronesia", new [] { "États fédérés de Micronésie" }, "US");
        public static readonly AddressRegion FL = new AddressRegion("FL", "Florida", new [] { "Floride" }, "US");
        public static readonly AddressRegion GA = new AddressRegion("GA", "Georgia", new [] { "Georgie" }, "US");
        public static readonly AddressRegion GU = new AddressRegion("GU", "Guam", null, "US");
        public static readonly AddressRegion HI = new AddressRegion("HI", "Hawaii", null, "US");
        public static readonly AddressRegion ID = new AddressRegion("ID", "Idaho", null, "US");
        public static readonly AddressRegion IL = new AddressRegion("IL", "Illinois", null, "US");
        public static readonly AddressRegion IN = new AddressRegion("IN", "Indiana", null, "US");
        public static readonly AddressRegion IA = new AddressRegion("IA", "Iowa", null, "US");
        public static readonly AddressRegion KS = new AddressRegion("KS", "Kansas", null, "US");
        public static readonly AddressRegion KY = new AddressRegion("KY", "Kentucky", null, "US");
        public static readonly AddressRegion LA = new AddressRegion("LA", "Louisiana", new [] { "Louisiane" }, "US");
        public static readonly AddressRegion ME = new AddressRegion("ME", "Maine", null, "US");
        public static readonly AddressRegion MH = new AddressRegion("MH", "Marshall Islands", new [] { "Îles Marshall" }, "US");
        public static readonly AddressRegion MD = new AddressRegion("MD", "Maryland", null, "US");
        public static readonly AddressRegion MA = new AddressRegion("MA", "Massachusetts", null, "US");
        public static readonly AddressRegion MI = new AddressRegion("MI", "Michigan", null, "US");
        public static readonly AddressRegion MN = new AddressRegion("MN", "Minnesota", null, "US");
        public static readonly AddressRegion MS = new AddressRegion("MS", "Mississippi", null, "US");
        public static readonly AddressRegion MO = new AddressRegion("MO", "Missouri", null, "US");
        public static readonly AddressRegion MT = new AddressRegion("MT", "Montana", null, "US");
        /// <summary>
        /// Nebraska's id "NE" differs from Nova Scotia's alternates "N E" and "NE." only by a space
        /// or period, which matching does not ignore.
        /// </summary>
        public static readonly AddressRegion NE = new AddressRegion("NE", "Nebraska", null, "US");
        public static readonly AddressRegion NV = new AddressRegion("NV", "Nevada", null, "US");
        public static readonly AddressRegion NH = new AddressRegion("NH", "New Hampshire", new [] { "Nouveau Hampshire" }, "US");
        public static readonly AddressRegion NJ = new AddressRegion("NJ", "New Jersey", null, "US");
        public static readonly AddressRegion NM = new AddressRegion("NM", "New Mexico", new [] { "Nouveau-Mexique" }, "US");
        public static readonly AddressRegion NY = new AddressRegion("NY", "New York", null, "US");
        public static readonly AddressRegion NC = new AddressRegion("NC", "North Carolina", new [] { "Caroline du nord" }, "US");
        public static readonly AddressRegion ND = new AddressRegion("ND", "North Dakota", new [] { "Dakota du nord" }, "US");
        public static readonly AddressRegion MP = new AddressRegion("MP", "Northern Mariana Islands", new [] { "Îles Mariannes du nord" }, "US");
        public static readonly AddressRegion OH = new AddressRegion("OH", "Ohio", null, "US");
        public static readonly AddressRegion OK = new AddressRegion("OK", "Oklahoma", null, "US");
        public static readonly AddressRegion OR = new AddressRegion("OR", "Oregon", new [] { "Orégon" }, "US");
        public static readonly AddressRegion PW = new AddressRegion("PW", "Palau", null, "US");
        public static readonly AddressRegion PA = new AddressRegion("PA", "Pennsylvania", new [] { "Pennsylvanie" }, "US");
        public static readonly AddressRegion PR = new AddressRegion("PR", "Puerto Rico", new [] { "Porto Rico" }, "US");
        public static readonly AddressRegion RI = new AddressRegion("RI", "Rhode Island", null, "US");
        public static readonly AddressRegion SC = new AddressRegion("SC", "South Carolina", new [] { "Caroline du Sud" }, "US");
        public static readonly AddressRegion SD = new AddressRegion("SD", "South Dakota", new [] { "Dakota du Sud" }, "US");
        public static readonly AddressRegion TN = new AddressRegion("TN", "Tennessee", null, "US");
        public static readonly AddressRegion TX = new AddressRegion("TX", "Texas", null, "US");
        public static readonly AddressRegion UT = new AddressRegion("UT", "Utah", null, "US");
        public static readonly AddressRegion VT = new AddressRegion("VT", "Vermont", null, "US");
        public static readonly AddressRegion VI = new AddressRegion("VI", "Virgin Islands", new [] { "Îles Vierges" }, "US");
        public static readonly AddressRegion VA = new AddressRegion("VA", "Virginia", new [] { "Virginie" }, "US");
        public static readonly AddressRegion WA = new AddressRegion("WA", "Washington", null, "US");
        public static readonly AddressRegion WV = new AddressRegion("WV", "West Virginia", new [] { "Virginie-Occidentale" }, "US");
        public static readonly AddressRegion WI = new AddressRegion("WI", "Wisconsin", null, "US");
        public static readonly AddressRegion WY = new AddressRegion("WY", "Wyoming", null, "US");
        //List of Constants
        protected static List<AddressRegion> m_regions = new List<AddressRegion>();

        /// <summary>
        /// Find the region from id, full name, display name, ignore case if required
        /// </summary>        
        public static AddressRegion FindByAny(String value, bool ignoreCase)
        {
            // A null value returns null before the table is built; an empty string still scans the
            // table and, as no entry is empty, returns null.
            if (value == null)
            {
                return null;
            }

            InitConstants();

            AddressRegion address = null;
            // The first region whose id, name or any alternate matches wins, so list order decides
            // ambiguous values; that order is the one reflection returned, which .NET does not
            // guarantee to follow declaration order.
            foreach (AddressRegion region in m_regions)
            {
                //Try to match id
                if (String.Compare(region.Id, value, ignoreCase) == 0 || String.Compare(region.Name, value, ignoreCase) == 0)
                {
                    address = region;
                    break;
                }

                //Try to alternate display as
                if (region.AltDisplayAs != null)
                {
                    foreach (string name in region.AltDisplayAs)
                    {
                        // Comparison uses the current culture, with case ignored only when
                        // ignoreCase is true; accents are not ignored, hence both "Quebec" and
                        // "Québec" appear.
                        if (String.Compare(name, value, ignoreCase) == 0)
                        {
                            address = region;
                            break;
                        }
                    }

                    // Breaking the inner loop only leaves the alternates; this check then stops
                    // the outer scan as well.
                    if (address != null)
                    {
                        break;
                    }
                }
            }

            return address;
        }

        /// <summary>
        /// Returns the region id for province, or the company province's id when province is null,
        /// empty or unknown, reporting the failure first; idInfo, when given, prefixes the report
        /// followed by a colon and a newline.
        /// </summary>
        public static String GetProvince(String province, String idInfo = null)
        {
            // Case is always ignored here: "que" matches Québec's alternate "Que" and yields "QC".
            var state = AddressRegion.FindByAny(province, ignoreCase: true);
            if (state == null)
            {
                var infoStr = !String.IsNullOrEmpty(idInfo) ? idInfo + ":" + Environment.NewLine : String.Empty;

                // A null or empty province selects the empty-province message, any other the
                // invalid-province one; both receive province as the format argument, and an
                // informational entry plus a warning are logged together.
                String errStr = String.IsNullOrEmpty(province) ? infoStr + String.Format(ResourceUtil.GetString("ErrorReport_EmptyProvince"), province) : infoStr + String.Format(ResourceUtil.GetString("ErrorReport_InvalidProvince"), province);
                Status.Info(StatusArea.Input, errStr);
                Status.Warn(StatusArea.Input, String.Format(ResourceUtil.GetString("ErrorReport_InvalidProvinceWarn"), province));
            }

            if (state != null)
            {
                return state.Id;
            }

            // The fallback requires the company province to resolve itself; if it matches no
            // region, FindByAny returns null and reading Id throws NullReferenceException.
            // Example: an unknown "Ontarioo" with company province "Ont." returns "ON".
            return AddressRegion.FindByAny(SageMigration.CompanyProvince, ignoreCase: true).Id;
        }

        /// <summary>
        /// Fills m_regions once: a null list is replaced and an empty list is filled, while a
        /// non-empty list is left as it is.
        /// </summary>
        private static void InitConstants()
        {
            if (m_regions == null)
            {
                m_regions = new List<AddressRegion>();
            }

            if (m_regions.Count == 0)
            {
                // Only public static fields of AddressRegion are read, and the type check below
                // skips any field of another type.
                FieldInfo[] constants = typeof(AddressRegion).GetFields(BindingFlags.Static | BindingFlags.Public);

                foreach (FieldInfo fi in constants)
                {
                    if (fi.FieldType == typeof(AddressRegion))
                    {
                        // GetValue(null) reads a static field; the static initializers have
                        // already run by now, so every entry added is non-null.
                        m_regions.Add((AddressRegion)(fi.GetValue(null)));
                    }
                }
            }
        }
    }
}
