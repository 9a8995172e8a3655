/*
 * Turns an account type and account name from another package into a default ledger account code
 * through one stateless method, so calls can come in any order. Both inputs are upper-cased first.
 * The type then picks a branch of an outer switch, and the name is matched inside that branch by a
 * plain equality test or an inner switch. Every branch returns at once, so the first matching
 * label decides the result and nothing falls through. Listed names get their own code, and
 * unlisted names under most types get a short default such as "5" or "10"; SUSPENSE and NONPOSTING
 * ignore the name.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Maps an account type and account name from another package to a default ledger account code.
	/// The code may be a full code or a short prefix, such as "4" or "00".
	/// </summary>
	public class NominalAccountMappingConfig
	{
	    /// <summary>
	    /// Both arguments are converted to upper case, so matching ignores case. A null argument
	    /// throws here. An unknown type returns "UNMAPPED", and an unknown name falls to the type's
	    /// default prefix.
	    /// </summary>
	    public string GetAccount(string accountType, string accountName)
	    {
	        // ToUpper uses the current culture, so the case labels below only match reliably when
	        // the culture's upper-casing agrees with the invariant one.
	        accountName = accountName.ToUpper();
	        // The name is upper-cased before the type, so a null name throws even when the type is
	        // SUSPENSE or NONPOSTING, whose branches never read the name. A mixed-case type such
	        // as "acctPay" becomes "ACCTPAY" and matches below.
	        accountType = accountType.ToUpper();
	        // No break statements are needed, because every case returns a value on each of its
	        // paths. That is also why no code after the switch is reachable.
	        switch (accountType)
	        {
	            // Every account name except one goes to the prefix "21".
	            case "ACCTPAY":
	                // The test is an exact string equality on the upper-cased name, so "Grants
	                // Payable" matches but "GRANTS PAYABLE " with a trailing space does not and
	                // gets "21".
	                if (accountName == "GRANTS PAYABLE")
	                {
	                    return "2102";
	                }
	                else
	                {
	                    return "21";
	                }

	            // Names that are not listed go to "10".
	            case "ACCTREC":
	                // "ALLOWANCE FOR DOUBTFUL PLEDGES" and "GRANTS RECEIVABLE" both give "1102".
	                // "PLEDGES RECEIVABLE" gives the shorter "110", and any other receivable name
	                // gives "10".
	                switch (accountName)
	                {
	                    case "ALLOWANCE FOR DOUBTFUL ACCOUNTS":
	                        return "1106";
	                    case "ALLOWANCE FOR DOUBTFUL PLEDGES":
	                        return "1102";
	                    case "GRANTS RECEIVABLE":
	                        return "1102";
	                    case "PLEDGES RECEIVABLE":
	                        return "110";
	                    default:
	                        return "10";
	                }

	            case "BANK":
	                // Only the exact name "CASH IN DRAWER" gets "1235". Every other bank account
	                // name, including an empty string, gets "120".
	                if (accountName == "CASH IN DRAWER")
	                {
	                    return "1235";
	                }
	                else
	                {
	                    return "120";
	                }

	            // Where a name appears under both COGS and EXPENSE, the account type decides the
	            // code. For example, "COMMISSIONS PAID" gives "610" here but "6900" under EXPENSE.
	            case "COGS":
	                // For example, "Food Purchases" is upper-cased to "FOOD PURCHASES" and returns
	                // "500", while an unlisted name such as "DIRECT LABOUR" reaches the default
	                // and returns "5". Several distinct names share one code here: five purchase
	                // names give "500", and four give "520".
	                switch (accountName)
	                {
	                    case "BEVERAGE PURCHASES":
	                        return "500";
	                    case "COMMISSIONS PAID":
	                        return "610";
	                    case "CONSTRUCTION MATERIALS COSTS":
	                        return "5000";
	                    case "EQUIPMENT RENTAL FOR JOBS":
	                        return "770";
	                    case "FOOD PURCHASES":
	                        return "500";
	                    case "FREIGHT AND SHIPPING COSTS":
	                        return "5100";
	                    case "JOB MATERIALS PURCHASED":
	                        return "5000";
	                    case "LINENS AND LODGING SUPPLIES":
	                        return "500";
	                    case "MATERIALS COSTS":
	                        return "5000";
	                    case "MERCHANT ACCOUNT FEES":
	                        // This name returns "7901", the same code that "BANK SERVICE CHARGES"
	                        // returns under EXPENSE, even though it is listed under COGS.
	                        return "7901";
	                    case "OTHER CONSTRUCTION COSTS":
	                        return "6900";
	                    case "PARTS PURCHASES":
	                        return "520";
	                    case "PRODUCT SAMPLES EXPENSE":
	                        return "6202";
	                    case "PURCHASE DISCOUNTS":
	                        return "5009";
	                    case "PURCHASES - FOOD AND BEVERAGE":
	                        return "500";
	                    case "PURCHASES - HARDWARE FOR RESALE":
	                        return "520";
	                    case "PURCHASES - RESALE ITEMS":
	                        return "520";
	                    case "PURCHASES - SOFTWARE FOR RESALE":
	                        return "520";
	                    case "RESTAURANT SUPPLIES":
	                        return "500";
	                    case "SUBCONTRACTED SERVICES":
	                        return "6002";
	                    case "SUBCONTRACTORS EXPENSE":
	                        // "SUBCONTRACTED SERVICES" and "SUBCONTRACTORS EXPENSE" are separate
	                        // labels that return the same "6002". A third spelling would fall to
	                        // the default "5".
	                        return "6002";
	                    case "TOOLS AND SMALL EQUIPMENT":
	                        return "5002";
	                    case "WORKER'S COMPENSATION INSURANCE":
	                        // This is the same result, "8204", that EXPENSE gives for the same
	                        // name, so this name does not depend on the account type.
	                        return "8204";
	                    default:
	                        return "5";
	                }

	            case "CREDCARD":
	                // Only the exact name "VISA" gets "124". Any other card name, such as "VISA
	                // CARD" or "MASTERCARD", gets "10", the same default that ACCTREC uses.
	                if (accountName == "VISA")
	                {
	                    return "124";
	                }
	                else
	                {
	                    return "10";
	                }

	            // Drawings and equity lines for partners 1 to 5 share a single code each. A
	            // partner number above 5 falls to "3".
	            case "EQUITY":

	                // Listed names go to "3000", "3050" or "3100", and anything else gets the
	                // prefix "3".
	                switch (accountName)
	                {
	                    case "CAPITAL STOCK":
	                        return "3000";
	                    // Stacked labels share one return, so both drawings names give "3050", the
	                    // same as the partner draws below.
	                    case "MEMBERS DRAWINGS":
	                    case "OWNERS DRAWINGS":
	                        return "3050";
	                    case "OWNERS EQUITY":
	                        return "3000";
	                    case "PARTNER 1 DRAWS":
	                    case "PARTNER 2 DRAWS":
	                    case "PARTNER 3 DRAWS":
	                    case "PARTNER 4 DRAWS":
	                    case "PARTNER 5 DRAWS":
	                        return "3050";
	                    case "PARTNER 1 EQUITY":
	                    case "PARTNER 2 EQUITY":
	                    case "PARTNER 3 EQUITY":
	                    case "PARTNER 4 EQUITY":
	                    case "PARTNER 5 EQUITY":
	                        return "3000";
	                    case "RETAINED EARNINGS":
	                        return "3100";
	                    case "SHARE CAPITAL ACCOUNT":
	                        return "3000";
	                    default:
	                        return "3";
	                }

	            // Some names include a parent account after a colon, as in "FURNITURE AND
	            // FIXTURES:COST". Those must match the full text exactly, because nothing strips
	            // the parent here.
	            case "EXPENSE":
	                // Unlisted expense names get "5", the same default as COGS. Some listed names,
	                // such as "MUSIC AND ENTERTAINMENT" and "PRODUCTION AND SUPPLIES COST", also
	                // return exactly "5", so a caller cannot tell from the result alone whether a
	                // name was listed.
	                switch (accountName)
	                {
	                    case "ADVERTISING AND PROMOTION":
	                        return "6201";
	                    case "AUTO EXPENSES":
	                    // Both spellings of the auto expense name are stacked on one return and
	                    // give "730".
	                    case "AUTO AND TRUCK EXPENSES":
	                        return "730";
	                    case "AWARDS AND GRANTS":
	                        return "8200";
	                    case "BANK SERVICE CHARGES":
	                        return "7901";
	                    case "BILLING SERVICE FEES PAID":
	                        return "7604";
	                    case "BUSINESS LICENCES AND PERMITS":
	                        return "760";
	                    case "CASH OVER AND SHORT":
	                        return "8206";
	                    case "CHARITABLE DONATIONS":
	                        return "8200";
	                    case "CHEMICALS PURCHASED":
	                        return "5000";
	                    case "COMMISSIONS PAID":
	                        // Under EXPENSE this name gives "6900", which is the same code that
	                        // COGS gives for "OTHER CONSTRUCTION COSTS".
	                        return "6900";
	                    case "COMPUTER AND INTERNET EXPENSES":
	                        return "755";
	                    case "CONFERENCES AND MEETINGS":
	                        return "740";
	                    case "DEPRECIATION EXPENSE":
	                        return "8000";
	                    case "DUES AND SUBSCRIPTIONS":
	                        return "8201";
	                    case "EQUIPMENT RENTAL":
	                        // "EQUIPMENT RENTAL" and "EQUIPMENT RENTAL FOR JOBS" both give "7700"
	                        // here, while COGS gives "770" for the second name.
	                        return "7700";
	                    case "EQUIPMENT RENTAL FOR JOBS":
	                        return "7700";
	                    case "EVANGELISM AND SPECIAL EVENTS":
	                        return "740";
	                    case "FEED PURCHASED":
	                        return "5000";
	                    case "FERTILIZERS AND LIME":
	                        return "5000";
	                    case "FREIGHT COSTS":
	                    // Both freight names give "5100", which matches COGS for "FREIGHT AND
	                    // SHIPPING COSTS". "FREIGHT COSTS" under COGS is unlisted and would give
	                    // "5".
	                    case "FREIGHT AND SHIPPING COSTS":
	                        return "5100";
	                    case "FURNITURE AND FIXTURES":
	                        return "004";
	                    // The parent-account names are matched in full, so ":COST" gives "0040"
	                    // while the plain name gives "004".
	                    case "FURNITURE AND FIXTURES:COST":
	                        return "0040";
	                    case "FURNITURE AND FIXTURES:DEPRECIATION":
	                        return "0041";
	                    case "GRAIN STORAGE":
	                        return "820";
	                    case "INSPECTION FEES":
	                        return "760";
	                    case "INSURANCE EXPENSE":
	                        return "8204";
	                    // The child account under the insurance parent returns "8204", the same
	                    // code as the plain "INSURANCE EXPENSE".
	                    case "INSURANCE EXPENSE:GENERAL LIABILITY INSURANCE":
	                        return "8204";
	                    case "INTEREST EXPENSE":
	                        return "7900";
	                    case "LABOURATORY FEES":
	                        return "500";
	                    case "LANDSCAPING":
	                    case "LANDSCAPING AND GROUNDSKEEPING":
	                        return "820";
	                    case "LEGAL FEES":
	                        return "7600";
	                    case "MUSIC AND ENTERTAINMENT":
	                        return "5";
	                    case "MARKETING EXPENSE":
	                        return "60";
	                    case "MEALS AND ENTERTAINMENT":
	                        return "740";
	                    case "MEDICAL RECORDS AND SUPPLIES":
	                        return "5002";
	                    case "MINISTRY EXPENSES":
	                        return "70";
	                    case "MISCELLANEOUS EXPENSE":
	                        return "5002";
	                    case "LINEN EXPENSE":
	                        return "500";
	                    case "OFFICE EXPENSE":
	                        return "7803";
	                    case "PAYROLL EXPENSES":
	                        return "60";
	                    case "POSTAGE AND DELIVERY":
	                        return "7501";
	                    case "PRINTING AND REPRODUCTION":
	                        return "7500";
	                    case "PRODUCTION AND SUPPLIES COST":
	                        return "5";
	                    case "PROFESSIONAL FEES":
	                        return "7604";
	                    // The child "PROFESSIONAL FEES:LEGAL FEES" gives "7600", which is the code
	                    // of the plain "LEGAL FEES", not the "7604" of its parent "PROFESSIONAL
	                    // FEES".
	                    case "PROFESSIONAL FEES:LEGAL FEES":
	                        return "7600";
	                    case "REFERENCE MATERIALS":
	                        return "7503";
	                    case "RENT AND RATES":
	                        return "710";
	                    case "REPAIRS AND MAINTENANCE":
	                        return "7800";
	                    // The label contains a full stop between the two words. "REPAIRS TO PLANT
	                    // MACHINERY" with a space instead is unlisted and gives "5".
	                    case "REPAIRS TO PLANT.MACHINERY":
	                        return "780";
	                    case "SALON SUPPLIES":
	                    // The comma and the spaces after each comma must appear exactly as
	                    // written. Both salon names give "5002".
	                    case "SALON SUPPLIES, LINENS, LAUNDRY":
	                        return "5002";
	                    case "SEEDS AND PLANTS PURCHASED":
	                        return "5000";
	                    case "SHOP EXPENSE":
	                        return "710";
	                    case "SMALL MEDICAL EQUIPMENT":
	                        return "500";
	                    case "SMALL TOOLS AND EQUIPMENT":
	                        return "5000";
	                    case "STAFF TRAINING":
	                        return "8203";
	                    case "STORAGE AND WAREHOUSING":
	                        return "820";
	                    case "TAXES":
	                        return "9001";
	                    case "TELEPHONE":
	                        return "755";
	                    case "TRACTORS AND TRAILERS":
	                        // This returns "005", the same code FIXEDASSET gives for the same
	                        // name, so the result for this name does not depend on which of the
	                        // two types is passed.
	                        return "005";
	                    case "TRAVEL AND MEETINGS":
	                        return "740";
	                    case "TRAVELLING AND ENTERTAINMENT":
	                        return "740";
	                    case "UNIFORMS":
	                        return "8202";
	                    case "UTILITIES":
	                        return "70";
	                    case "VACCINES AND MEDICINES":
	                        return "500";
	                    case "VEHICLE EXPENSE":
	                        return "730";
	                    case "VETERINARY, BREEDING, MEDICINE":
	                        return "760";
	                    case "WORKER'S COMPENSATION INSURANCE":
	                        return "8204";
	                    default:
	                        return "5";
	                }

	            // The parent prefix is stripped only in this branch. A name such as "FIXED
	            // ASSETS:COMPUTER EQUIPMENT" passed under EXPENSE keeps its prefix and gets "5".
	            case "FIXEDASSET":
	                // A leading "FIXED ASSETS:" parent is removed first. For example, "FIXED
	                // ASSETS: MOTOR VEHICLES" becomes "MOTOR VEHICLES" and maps to "005".
	                accountName =
	                    accountName.StartsWith("FIXED ASSETS:") ? accountName.Substring("FIXED ASSETS:".Length).TrimStart() : accountName;
	                // After stripping, names that still hold a child part must match in full. For
	                // example, "FIXED ASSETS: COMPUTER EQUIPMENT:COST" becomes "COMPUTER
	                // EQUIPMENT:COST" and gives "0030", while "COMPUTER EQUIPMENT:REPAIRS" is
	                // unlisted and gives "00".
	                switch (accountName)
	                {
	                    // "ACCUMULATED DEPRECIATION" and "DEPRECIATION EXPENSE" both return "8000"
	                    // here, unlike the per-asset depreciation names, which return
	                    // four-character codes.
	                    case "ACCUMULATED DEPRECIATION":
	                        return "8000";
	                    case "ACCUM DEPR - BUILDING":
	                        // "ACCUM DEPR - BUILDING" gives "001", the same as "BUILDINGS -
	                        // OPERATING". The other accumulated depreciation names get
	                        // four-character codes such as "0051".
	                        return "001";
	                    case "ACCUM DEPR - FURN AND EQUIP":
	                        return "0041";
	                    case "ACCUM DEPR - LEASEHOLD IMPS":
	                        return "0011";
	                    case "ACCUM DEPR - VEHICLES":
	                        return "0051";
	                    case "BUILDINGS - OPERATING":
	                        return "001";
	                    case "CHINA, SILVER GLASS AND LINEN":
	                        // Listed names such as this one and "CUSTOM SOFTWARE" return "00", the
	                        // same value as the default below.
	                        return "00";
	                    case "COMPUTER EQUIPMENT":
	                        return "003";
	                    case "COMPUTER EQUIPMENT:COST":
	                        return "0030";
	                    case "COMPUTER EQUIPMENT:DEPRECIATION":
	                        return "0031";
	                    case "CONSTRUCTION EQUIPMENT":
	                        return "0020";
	                    case "CUSTOM SOFTWARE":
	                        return "00";
	                    case "DEPRECIATION EXPENSE":
	                        return "8000";
	                    case "FACILITY CONSTRUCTION":
	                        return "002";
	                    case "FURNITURE AND FIXTURES":
	                        return "004";
	                    case "FURNITURE AND FIXTURES:COST":
	                        return "0040";
	                    case "FURNITURE AND FIXTURES:DEPRECIATION":
	                        return "0041";
	                    case "LANDSCAPING EQUIPMENT":
	                        return "002";
	                    case "LEASEHOLD IMPROVEMENTS":
	                        return "0011";
	                    case "MEDICAL EQUIPMENT":
	                        return "002";
	                    case "MOTOR VEHICLES":
	                        return "005";
	                    case "MOTOR VEHICLES:COST":
	                        return "0050";
	                    case "MOTOR VEHICLES:DEPRECIATION":
	                        return "0051";
	                    case "OFFICE EQUIPMENT":
	                        return "003";
	                    case "OFFICE EQUIPMENT:COST":
	                        return "0030";
	                    case "OFFICE EQUIPMENT:DEPRECIATION":
	                        return "0031";
	                    case "TRACTORS AND TRAILERS":
	                        return "005";
	                    case "VEHICLES":
	                        return "005";
	                    default:
	                        return "00";
	                }

	            // Labels must match the incoming text exactly, including spelling and doubled
	            // spaces, as in "SALES  - HARDWARE".
	            case "INCOME":
	                // Unlisted income names get "4". Many listed names give "40", "400" or "490",
	                // so the result's length shows how specific a match was, not whether the name
	                // was listed.
	                switch (accountName)
	                {
	                    case "ACCOUNTING SERVIES INCOME":
	                        return "40";
	                    case "ADMINISTRATIVE FEES":
	                        return "4900";
	                    case "ADMINISTRATIVE FEES (TENANTS)":
	                        return "4010";
	                    case "BANK INTEREST EARNED":
	                        return "4906";
	                    case "BANQUETS AND EVENTS INCOME":
	                        return "400";
	                    case "BAR SALES":
	                        return "400";
	                    case "CAPITATION FEES":
	                        return "4099";
	                    case "CATERING SALES":
	                        return "400";
	                    case "COMMISSION INCOME":
	                        return "4902";
	                    case "COMMISSION ON PROPERTY SALES":
	                        return "4902";
	                    case "COMMISSION ON RENTALS":
	                        return "4902";
	                    case "CONSTRUCTION INCOME":
	                        return "40";
	                    case "CONSULTING INCOME":
	                        return "40";
	                    case "FACIAL TREATMENTS":
	                        return "40";
	                    case "FEE FOR SERVICE INCOME":
	                        return "40";
	                    case "FOOD SALES":
	                    case "FOOD AND BEVERAGE SALES":
	                        return "400";
	                    case "GIFT SHOP AND VENDING SALES":
	                        return "490";
	                    case "HAIR COLORING SERVICES":
	                    // Both spellings are listed, so "HAIR COLORING SERVICES" and "HAIR
	                    // COLOURING SERVICES" each give "40". The labour names below are handled
	                    // the same way.
	                    case "HAIR COLOURING SERVICES":
	                        return "40";
	                    case "JOB INCOME":
	                        return "40";
	                    case "LABOR INCOME":
	                    case "LABOUR INCOME":
	                        return "40";
	                    case "LEGAL FEE INCOME":
	                        return "40";
	                    case "LETTING INCOME":
	                        return "4904";
	                    case "LODGING SALES":
	                        return "400";
	                    // "MAINTENANCE" gives "4900", but "MAINTENANCE SERVICES" gives "40",
	                    // because each label is matched as a whole string and not by prefix.
	                    case "MAINTENANCE":
	                        return "4900";
	                    case "MAINTENANCE SERVICES":
	                        return "40";
	                    case "MANICURE/PEDICURE INCOME":
	                        return "40";
	                    case "MISCELLANEOUS INCOME":
	                        return "4900";
	                    case "MEMBERSHIP FEES":
	                        return "490";
	                    case "NON-MEDICAL INCOME":
	                        return "4900";
	                    case "OTHER MEDICAL INCOME":
	                        return "40";
	                    case "PARTS SALES":
	                        return "400";
	                    case "PHOTO AND VIDEO SERVICES INCOME":
	                        return "40";
	                    case "PRODUCT SALES":
	                        return "400";
	                    case "PROPERTY MANAGEMENT INCOME":
	                        return "4010";
	                    case "REFUNDS":
	                        return "4900";
	                    case "SALES":
	                        return "40";
	                    case "SALES DISCOUNTS":
	                        return "4009";
	                    case "SALES INCOME":
	                        return "40";
	                    // There are two spaces before the dash. A name with a single space falls
	                    // to the default "4".
	                    case "SALES  - HARDWARE":
	                        return "400";
	                    case "SALES  - SOFTWARE":
	                        return "400";
	                    case "SALES  - SUPPORT AND MAINTENANCE":
	                        return "490";
	                    case "SERVICE CHARGES":
	                        return "4010";
	                    case "SETTLEMENT INCOME":
	                        return "4900";
	                    case "SHIPPING AND DELIVERY INCOME":
	                        return "4905";
	                    default:
	                        return "4";
	                }

	            case "LONGTERMLIAB":
	                // Unlisted long-term liability names get "23". Three of the four listed names
	                // give "230", and only the notes, mortgages and leases name gives "2330".
	                switch (accountName)
	                {
	                    case "NOTES, MORTGAGES, AND LEASES":
	                        return "2330";
	                    case "OTHER LIABILITIES":
	                        return "230";
	                    case "REFUNDABLE DEPOSITS PAYABLE":
	                        return "230";
	                    case "TAX-EXEMPT BONDS PAYABLE":
	                        return "230";
	                    default:
	                        return "23";
	                }

	            // Non-posting accounts get the same "UNMAPPED" result as unknown account types.
	            case "NONPOSTING":
	                return "UNMAPPED";

	            case "OTHASSET":
	                // Unlisted names here get "10". "SECURITY DEPOSITS ASSET" gives "120", the
	                // same code as the BANK default.
	                switch (accountName)
	                {
	                    case "DOUBTFUL LOANS ALLOWANCE":
	                        return "1107";
	                    case "LOANS RECEIVABLE":
	                        return "1107";
	                    case "SECURITY DEPOSITS ASSET":
	                        return "120";
	                    default:
	                        return "10";
	                }

	            case "OTHCURRASSET":
	                // The three listed child accounts of "ADVANCED CLIENT COSTS" give the parent's
	                // "1110". An unlisted child, such as "ADVANCED CLIENT COSTS:TRAVEL", falls to
	                // "10".
	                switch (accountName)
	                {
	                    case "ACCRUED REVENUE":
	                        return "1109";
	                    case "ADVANCED CLIENT COSTS":
	                        return "1110";
	                    case "ADVANCED CLIENT COSTS:COURT COSTS":
	                        return "1110";
	                    case "ADVANCED CLIENT COSTS:EXPERT WITNESS FEES":
	                        return "1110";
	                    case "ADVANCED CLIENT COSTS:FILING FEES":
	                        return "1110";
	                    case "CONSTRUCTION IN PROGRESS":
	                        return "1002";
	                    case "FINISHED GOODS INVENTORY":
	                        return "1003";
	                    case "INVENTORY BAR":
	                        // Five names, including "STOCK" and the three "INVENTORY" names, share
	                        // "1001". Each must still be listed, because an unlisted inventory
	                        // name gets "10".
	                        return "1001";
	                    case "INVENTORY FOOD":
	                        return "1001";
	                    case "INVENTORY SUPPLIES":
	                        return "1001";
	                    case "PREPAID EXPENSES":
	                        return "1103";
	                    case "RAW MATERIALS INVENTORY":
	                        return "1004";
	                    case "RETAINAGE RECEIVABLE":
	                        return "1101";
	                    case "STOCK":
	                        return "1001";
	                    case "SUPPLIES INVENTORY":
	                        return "1001";
	                    case "WORK IN PROGRESS":
	                        return "1002";
	                    default:
	                        return "10";
	                }

	            case "OTHCURRLIAB":
	                // Unlisted current-liability names get "2". "CLIENT RETAINERS" and "TRUST
	                // ACCOUNT LIABILITY" return "21", the same prefix that ACCTPAY gives to most
	                // names.
	                switch (accountName)
	                {
	                    case "ACCRUED EXPENSES":
	                        return "2109";
	                    case "ACCRUED LEAVE AND PAYROLL":
	                        return "2109";
	                    case "ADVANCE CUSTOMER PAYMENTS":
	                        return "224";
	                    case "CLIENT RETAINERS":
	                        return "21";
	                    case "CONSTRUCTION LOAN DRAWS":
	                        return "2300";
	                    case "CURRENT PORTION OF LOANS":
	                        return "2104";
	                    // "CUSTOMER DEPOSITS" gives "2110", but "CUSTOMER DEPOSITS RECEIVED" gives
	                    // "224", because each label is compared to the whole name.
	                    case "CUSTOMER DEPOSITS":
	                        return "2110";
	                    case "CUSTOMER DEPOSITS RECEIVED":
	                        return "224";
	                    case "EMPLOYEE TIPS PAYABLE":
	                        return "2101";
	                    case "GIFT CERTIFICATES OUTSTANDING":
	                        return "2104";
	                    case "LOANS FROM OFFICERS, DIRECTORS":
	                        return "210";
	                    case "PAYROLL LIABILITIES":
	                        return "222";
	                    case "SHAREHOLDER LOAN":
	                        return "2300";
	                    case "SHORT-TERM NOTES - CREDIT LINE":
	                        return "2104";
	                    case "TAX ACCOUNT (SALES TAXES)":
	                        return "2200";
	                    case "TENANTS DEPOSITS":
	                    case "TENANT SECURITY DEPOSITS HELD":
	                        return "224";
	                    case "TRUST ACCOUNT LIABILITY":
	                        return "21";
	                    case "UNEARNED OR DEFERRED REVENUE":
	                        return "2110";
	                    case "VAT LIABILITY":
	                        return "220";
	                    default:
	                        return "2";
	                }

	            // Every name under this type maps to "500".
	            case "OTHEXPENSE":
	                switch (accountName)
	                {
	                    case "CAPITAL PURCHASES":
	                        return "500";
	                    default:
	                        return "500";
	                }

	            case "OTHINCOME":
	                // Unlisted other-income names get "4", the same default as INCOME.
	                switch (accountName)
	                {
	                    case "FINANCE CHARGE INCOME":
	                        return "4900";
	                    case "INSURANCE PROCEEDS RECEIVED":
	                        return "4903";
	                    case "INTEREST INCOME":
	                        return "4906";
	                    case "PROCEEDS FROM SALE OF ASSETS":
	                        return "4200";
	                    default:
	                        return "4";
	                }

	            // The name is not consulted, so every account of this type gets "9998", even one
	            // with an empty name.
	            case "SUSPENSE":
	                return "9998";

	            // An unknown or empty type gives "UNMAPPED". From the result alone, a caller
	            // cannot tell this apart from a NONPOSTING account.
	            default:
	                return "UNMAPPED";
	        }
	    }
	}
}
