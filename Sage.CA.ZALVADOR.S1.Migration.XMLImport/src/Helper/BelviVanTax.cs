/*
 * Holds a fixed table of BelviVan default tax codes and static helpers that read it; each row has
 * a code, a province string, an optional date range and a list of tax type/rate pairs.
 * GetMatchingTaxCode takes a transaction's tax lines and filters the table by date through
 * CanTaxBeUsed and by province. It checks that the line amounts agree with their rates, then looks
 * for a row whose types and rates equal the lines, using AreTaxTypeAndTaxRateMatch and
 * IsTaxTypeSame. GetPstTaxAmount finds a row by code and date and takes the PST share of a total
 * tax amount in proportion to the rates. IsTaxTypeValidInProvince and GetValidProvinces tell which
 * provinces each tax type may be used in. The table is one static list searched in listed order,
 * so the first row that fits wins.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper
{
    /// <summary>
    /// This class define the properties and functions that are used for BelviVan default taxes.
    /// </summary>
    public class BelviVanTax
    {
        /// <summary>
        ///  BelviVan tax rates.
        /// </summary>
        public static readonly IList<BelviVanTax> BelviVanTaxRates = new List<BelviVanTax>
        {
            new BelviVanTax
            {
                // The ZERO, EXEMPT and NO_TAX rows have an empty Province and no dates.
                // GetMatchingTaxCode therefore keeps them for every province and every date.
                Code = "ZERO",
                Province = "",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.ZERO,
                        Rate = decimal.Zero
                    }
                }
            },

            new BelviVanTax
            {
                Code = "EXEMPT",
                Province = "",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.EXEMPT,
                        Rate = decimal.Zero
                    }
                }

            },

            new BelviVanTax
            {
                Code = "NO_TAX",
                Province = "",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.NO_TAX,
                        Rate = decimal.Zero
                    }
                }

            },

            new BelviVanTax
            {
                Code = "GST_PST_SK",
                Province = "SK",
                StartDate = new DateTime(2017,3,23),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        // GST_PST_SK has two rows with the same code. This one has only a
                        // StartDate and the next one has only an EndDate, which is the day before
                        // that start, so any given date fits exactly one of them. With a null date
                        // both fit, and FirstOrDefault takes this row because it is listed first.
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 6m
                    }
                }
            },
            new BelviVanTax
            {
                Code = "GST_PST_SK",
                Province = "SK",
                EndDate = new DateTime(2017,3,22),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        // The earlier GST_PST_SK row, used only for dates up to and including its
                        // EndDate. Its StartDate stays DateTime.MinValue.
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 5m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST_PST_SK_1",
                Province = "SK",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 10m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST_PST_BC",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 7m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST_PST_BC_1",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 8m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST_PST_BC_2",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 9m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST_PST_BC_3",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 10m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST_PST_BC_4",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 12m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST_PST_MB",
                Province = "MB",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 8m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST_PST_MB_1",
                Province = "MB",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        // 14m/10 evaluates to a PST rate of 1.4, in the same percent units as the
                        // other rates.
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 14m/10
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST_QST",
                Province = "QC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.GST,
                        Rate = 5m
                    },

                    new TaxInfo
                    {
                        Type = TaxType.QST,
                        Rate = 9.975m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "HST_NB",
                Province = "NB",
                StartDate = new DateTime(2016,7,1),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.HST,
                        Rate = 15m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "HST_NL",
                Province = "NL",
                StartDate = new DateTime(2016,7,1),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.HST,
                        Rate = 15m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "HST_ON",
                Province = "ON",
                StartDate = new DateTime(2016,7,1),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.HST,
                        Rate = 13m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "HST_PE",
                Province = "PE",
                StartDate = new DateTime(2016,10,1),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        // Like GST_PST_SK, HST_PE is split into two rows by date. This one covers
                        // dates from its StartDate on, and a null date also picks it because it
                        // comes first.
                        Type = TaxType.HST,
                        Rate = 15m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "HST_PE",
                Province = "PE",
                EndDate = new DateTime(2016,9,30),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        // The earlier HST_PE row, with its EndDate set to the day before the other
                        // row's StartDate.
                        Type = TaxType.HST,
                        Rate = 14m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "HST_NS",
                Province = "NS",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.HST,
                        Rate = 15m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "GST",
                Province = "AB_BC_MB_SK_QC_NT_YT_NU",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        // Province holds several codes joined by underscores. GetMatchingTaxCode
                        // tests it with Contains, so a province such as "BC" or "QC" finds this
                        // row.
                        Type = TaxType.GST,
                        Rate = 5m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "HST_NB_NL_NS_ON_PE",
                Province = "NB_NL_NS_ON_PE",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.HST,
                        Rate = 5m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "HST_NB_NL_ON",
                Province = "NB_NL_ON",
                EndDate = new DateTime(2016,6,30),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        // This row has only an EndDate, so CanTaxBeUsed rejects it for any date
                        // after that day and accepts it for a null date.
                        Type = TaxType.HST,
                        Rate = 13m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "PST_SK",
                Province = "SK",
                StartDate = new DateTime(2017,3,23),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        // PST_SK repeats the date split of GST_PST_SK with the same boundary
                        // dates, but holds a single PST entry.
                        Type = TaxType.PST,
                        Rate = 6m
                    }
                }
            },
            new BelviVanTax
            {
                Code = "PST_SK",
                Province = "SK",
                EndDate = new DateTime(2017,3,22),
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 5m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "PST_SK_1",
                Province = "SK",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 10m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "PST_BC",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 7m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "PST_BC_1",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 8m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "PST_BC_2",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 9m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "PST_BC_3",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 10m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "PST_BC_4",
                Province = "BC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 12m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "PST_MB",
                Province = "MB",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 8m
                    }
                }
            },

            new BelviVanTax
            {
                Code = "PST_MB_1",
                Province = "MB",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.PST,
                        Rate = 14m/10
                    }
                }
            },

            new BelviVanTax
            {
                Code = "QST",
                Province = "QC",
                TaxInfoList = new List<TaxInfo>
                {
                    new TaxInfo
                    {
                        Type = TaxType.QST,
                        Rate = 9.975m
                    }
                }
            },

        };

        /// <summary>
        /// Codes are not unique in the table, since GST_PST_SK, HST_PE and PST_SK each appear
        /// twice. A lookup by code alone is not enough, and each lookup here also passes a date
        /// through CanTaxBeUsed.
        /// </summary>
        public string Code { get; set; }   
        
        /// <summary>
        /// Province codes the tax applies to. Empty for taxes that apply to all provinces.
        /// </summary>
        public string Province { get; set; }    

        /// <summary>
        /// Rates in these entries are percentages: 5 means 5%, as GetMatchingTaxCode divides by 100
        /// when it turns a rate into an amount.
        /// </summary>
        public List<TaxInfo> TaxInfoList { get; set; }

        /// <summary>
        /// Only defined for some taxes whose rate changed.
        /// Default value is DateTime.MinValue.
        /// </summary>
        public DateTime StartDate { get; set; }    
        
        /// <summary>
        /// Only defined for some taxes whose rate changed.
        /// Default value is DateTime.MaxValue.
        /// </summary>
        public DateTime EndDate { get; set; }

        /// <summary>
        /// Sets the widest possible range, so rows that set neither date in the initializer are
        /// valid at every date. The object initializer runs after this constructor, so rows that do
        /// set a date replace only that bound.
        /// </summary>
        public BelviVanTax()
        {
            StartDate = DateTime.MinValue;
            EndDate = DateTime.MaxValue;
        }

        /// <summary>
        /// Tests whether this row applies at a date. Both bounds are inclusive, and a null date
        /// accepts every row, so callers without a date get all rows, including both rows of a
        /// date-split code.
        /// </summary>
        public bool CanTaxBeUsed(DateTime? dateTime)
        {
            if(!dateTime.HasValue)
            {
                return true;
            }

            // dateTime is known to have a value here, so the lifted comparisons behave as plain
            // DateTime comparisons on the full value, time of day included.
            if(StartDate <= dateTime && dateTime <= EndDate)
            {
                return true;
            }

            return false;
        }

        // GST_HST matches either GST or HST.
        public static bool AreTaxTypeAndTaxRateMatch(List<TaxInfo> firstList, List<TaxInfo> secondList, bool checkTaxRate = true)
        {
            // A null list on either side never matches, not even when both are null.
            if ((firstList == null) || (secondList == null))
            {
                return false;
            }

            // The counts must be equal, so a two-entry GST plus PST row never matches a single GST
            // line.
            if (firstList.Count != secondList.Count)
            {
                return false;
            }

            foreach (var first in firstList)
            {
                // A match needs the same type, where GST_HST also matches GST or HST, and, when
                // checkTaxRate is true, the same rate. Decimal equality ignores trailing zeros, so
                // 5m equals 5.00m. Entries of secondList are not used up, so one of them can match
                // several equal entries in firstList.
                if (!secondList.Exists(x => (IsTaxTypeSame(x.Type, first.Type) && (!checkTaxRate || x.Rate == first.Rate))))
                {
                    return false;
                }
            }

            return true;
        }

        // GST_HST matches either GST or HST.
        public static bool IsTaxTypeSame(TaxType first, TaxType second)
        {
            // Equal types match, which also covers GST_HST against GST_HST.
            if (first == second)
            {
                return true;
            }

            // The combined type matches both halves in either argument order, but GST and HST
            // still do not match each other.
            if ((first == TaxType.GST_HST) && (second == TaxType.GST || second == TaxType.HST))
            {
                return true;
            }

            if ((second == TaxType.GST_HST) && (first == TaxType.GST || first == TaxType.HST))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Get the BelviVan PST tax amount by using totalTaxAmount and s1TaxCode.
        /// </summary>
        /// <param name="totalTaxAmount"> total tax amount from PA tax detail.</param>
        /// <param name="s1TaxCode"> tax code in the transaction contains PST (SK/BC/MB).</param>
        /// <param name="dateTime"> the transaction's tax date, which picks the row of a code whose rate changed.</param>
        /// <returns> PST part of the total tax amount, or zero if no PST applies.</returns>
        public static decimal GetPstTaxAmount(decimal? totalTaxAmount, string s1TaxCode, DateTime? dateTime)
        {
            // A missing code, or a null or zero amount, returns zero before any table lookup.
            if (string.IsNullOrEmpty(s1TaxCode) || totalTaxAmount == null || totalTaxAmount == decimal.Zero)
            {
                return decimal.Zero;
            }

            // For codes that appear twice, such as GST_PST_SK, the date picks the row.
            var taxRate = BelviVanTaxRates.FirstOrDefault(x => x.Code == s1TaxCode && x.CanTaxBeUsed(dateTime));
            // Each table row holds at most one PST entry, so SingleOrDefault returns that entry or
            // null for rows without PST, such as the HST or QST codes.
            var pstTaxInfo = taxRate?.TaxInfoList?.SingleOrDefault(x => x.Type == TaxType.PST);

            if (taxRate == null || pstTaxInfo == null)
            {
                return decimal.Zero;
            }

            // The divisor is the sum of all rates in the row, PST included. For GST_PST_BC it is 5
            // + 7 = 12.
            var totalTaxRate = taxRate.TaxInfoList.Sum(x => x.Rate);
            // The total is split in proportion to the rates and rounded to cents, with halves
            // rounded away from zero. For example, 12.00 under GST_PST_BC gives 12.00 × 7 / 12 =
            // 7.00, and 11.00 under the later GST_PST_SK row gives 11.00 × 6 / 11 = 6.00.
            return decimal.Round(totalTaxAmount.Value * pstTaxInfo.Rate / totalTaxRate, 2, MidpointRounding.AwayFromZero);
        }

        // Check whether there are conflicts between tax type and province.
        // Tax code may use separate taxes in list and we hope single default tax code can be used to replace them.
        // Check whether conflict may happen if default taxes will be used.
        // GST should not be used for NB/NL/NS/ON/PE.
        // HST should not be used for AB/BC/MB/SK/QC/NT/YT/NU.
        // QST should only be used for QC.
        // PST should only be used for SK/MB/BC.
        public static bool IsTaxTypeValidInProvince(List<TaxInfo> taxInfoList, string provCode)
        {
            // With no province or no list there is nothing to check, so the result counts as
            // valid. An empty list also ends as valid because the loop never runs.
            if (string.IsNullOrWhiteSpace(provCode) || taxInfoList == null)
            {
                return true;
            }

            foreach (var taxInfo in taxInfoList)
            {
                // Starts as true, so a type the switch does not name, such as GST_HST, is allowed
                // in every province.
                var result = true;

                switch (taxInfo.Type)
                {
                    case TaxType.UNKNOWN:
                    case TaxType.ZERO:
                    case TaxType.EXEMPT:
                    case TaxType.NO_TAX:
                        result = true;
                        break;

                    case TaxType.QST:
                        // string.Equals compares ordinally and is case-sensitive, so "qc" is not
                        // accepted for QST.
                        result = string.Equals(provCode, "QC");
                        break;

                    case TaxType.PST:
                        result = string.Equals(provCode, "SK") || string.Equals(provCode, "MB") || string.Equals(provCode, "BC");
                        break;

                    case TaxType.HST:
                        result = string.Equals(provCode, "NB") || string.Equals(provCode, "NL")
                              || string.Equals(provCode, "NS") || string.Equals(provCode, "PE")
                              || string.Equals(provCode, "ON");
                        break;

                    case TaxType.GST:
                        // GST is allowed in every province outside the five HST provinces,
                        // including codes that are not in the list, such as an unknown or misspelt
                        // one.
                        result = !(string.Equals(provCode, "NB") || string.Equals(provCode, "NL")
                              || string.Equals(provCode, "NS") || string.Equals(provCode, "PE")
                              || string.Equals(provCode, "ON"));
                        break;
                }

                // One disallowed entry is enough to reject the whole list for this province.
                if (!result)
                {
                    return false;
                }
            }

            return true;
        }

        // Get the provinces that are valid for BelviVan tax.
        // If all tax types in taxInfoList can be used for a province, then this province is valid.
        public static List<string> GetValidProvinces(List<TaxInfo> taxInfoList)
        {
            // The thirteen codes that are tested. Their order here is the order of the returned
            // list.
            var provinces = new List<string>();
            provinces.Add("AB");
            provinces.Add("BC");
            provinces.Add("MB");
            provinces.Add("NL");
            provinces.Add("NB");
            provinces.Add("NT");
            provinces.Add("NS");
            provinces.Add("NU");
            provinces.Add("ON");
            provinces.Add("PE");
            provinces.Add("QC");
            provinces.Add("SK");
            provinces.Add("YT");

            var validProvince = new List<string>();
            foreach(var province in provinces)
            {
                // For example, [QST] gives ["QC"], [GST, PST] gives ["BC", "MB", "SK"], and an
                // empty or null list gives all thirteen codes.
                if(IsTaxTypeValidInProvince(taxInfoList, province))
                {
                    validProvince.Add(province);
                }
            }
            return validProvince;
        }

        // Find the suitable BelviVan default tax.
        // Checking order is following:
        // 1. A single zero, exempt or no tax entry returns its code.
        // 2. No default tax can be used at the date in the province. Return ZERO.
        // 3. Tax amounts do not agree with the rates. Return null.
        // 4. BelviVan default tax can be found. Return code of tax, else null.
        public static string GetMatchingTaxCode(string province, List<TaxInfo> taxInfoList, DateTime? dateTime, decimal? netAmount = null)
        {
            // taxInfoList must not be null, since Count is read at once. An empty list goes on to
            // the general search and ends as null, because every table row has at least one entry
            // and so fails the count check.
            bool taxInfoOnlyOne = (taxInfoList.Count == 1);

            if (taxInfoOnlyOne)
            {
                // A single ZERO, EXEMPT or NO_TAX line maps straight to the code of the same name,
                // whatever the province, date or amounts.
                switch (taxInfoList[0].Type)
                {
                    case TaxType.ZERO:
                        return "ZERO";

                    case TaxType.EXEMPT:
                        return "EXEMPT";

                    case TaxType.NO_TAX:
                        return "NO_TAX";

                    default:
                        break;
                }
            }

            // Keeps rows valid at the date whose Province contains the given code as a substring,
            // plus the province-free rows. For "BC" this takes the BC rows and the multi-province
            // GST row. An empty province string is contained in every Province, so it keeps every
            // row valid at the date.
            var taxInfoRange = BelviVanTaxRates.Where(x => x.CanTaxBeUsed(dateTime) && (x.Province.Contains(province) || x.Province == ""));
            
            if (taxInfoRange == null || taxInfoRange.Count() == 0)
            {
                return "ZERO";
            }
            else
            {
                // The amount checks run only for two or more lines. A single line goes straight to
                // table matching.
                if (!taxInfoOnlyOne)
                {
                    // Holds the TaxAmount/Rate ratio of the first line with a non-zero rate, and
                    // each later line is compared against it.
                    decimal? total_rate = null;
                    decimal threshold = new decimal(0.01);
                    foreach (var taxInfo in taxInfoList)
                    { 
                        // When a net amount is given, each line's expected tax is netAmount × Rate
                        // / 100, rounded to cents. For example, net 100.00 at 7 gives 7.00, and a
                        // stated TaxAmount of 7.02 differs by 0.02, which is not less than the
                        // 0.01 threshold, so null is returned.
                        var netAmount_percent_rate = netAmount == null ? (decimal?)null : decimal.Round((netAmount.Value * taxInfo.Rate / 100), 2, MidpointRounding.AwayFromZero);
                        if (netAmount_percent_rate != null && (Math.Abs(netAmount_percent_rate.Value - taxInfo.TaxAmount) >= threshold))
                        {
                            return null;
                        }

                        // TaxAmount/Rate should come out the same for every line when all lines
                        // share one net amount. For example, 5.00/5 and 7.00/7 both give 1. A gap
                        // of one cent or more means the lines do not come from one base, and no
                        // default code is returned. A line with a zero Rate is left out of this comparison.
                        if (taxInfo.Rate == decimal.Zero)
                        {
                            continue;
                        }

                        var taxAmount_divide_rate = taxInfo.TaxAmount / taxInfo.Rate;
                        if (total_rate == null)
                        {
                            total_rate = taxAmount_divide_rate;
                        }
                        else if (Math.Abs(total_rate.Value - taxAmount_divide_rate) >= threshold)
                        {
                            return null;
                        }
                    }
                }
            }

            // Get single tax code in BelviVan.
            string resultTaxCode = taxInfoRange.FirstOrDefault(x => AreTaxTypeAndTaxRateMatch(x.TaxInfoList, taxInfoList))?.Code;

            // If no exact match is found for a single tax, match on the tax type only.
            if ((string.IsNullOrWhiteSpace(resultTaxCode) && taxInfoOnlyOne))
            {
                // Only a single line gets this second search on type alone. For example, one PST
                // line at 7.5 in "BC" has no exact-rate row, and the first single-PST row in range
                // is PST_BC, so that code is returned.
                resultTaxCode = taxInfoRange.FirstOrDefault(x => AreTaxTypeAndTaxRateMatch(x.TaxInfoList, taxInfoList, false))?.Code;
            }

            // An empty or whitespace code and a failed search both come back as null.
            return string.IsNullOrWhiteSpace(resultTaxCode) ? null : resultTaxCode;
        }

        // Get the display text of tax type.
        public static string GetTaxTypeString(TaxType taxType)
        {
            // Only the combined type has a display text different from its enum name, which is
            // written with a slash.
            switch (taxType)
            {
                case TaxType.GST_HST:
                    return "GST/HST";

                default:
                    return taxType.ToString();
            }
        }

        /// <summary>
        /// UNKNOWN is 0 and so is the default value of a new TaxInfo's Type. GST_HST is a combined
        /// type that IsTaxTypeSame matches against both GST and HST.
        /// </summary>
        public enum TaxType
        {
            UNKNOWN = 0,
            ZERO,
            EXEMPT,
            NO_TAX,
            GST,
            PST,
            HST,
            QST,
            GST_HST,
        }

        /// <summary>
        /// One tax line. Rate is a percentage and TaxAmount the amount charged, and
        /// GetMatchingTaxCode compares the two against each other and against the net amount.
        /// </summary>
        public class TaxInfo
        {
            public string TaxName { get; set; }
            public TaxType Type { get; set; }
            public decimal Rate { get; set; }
            public decimal TaxAmount { get; set; }
        }
    }
}
