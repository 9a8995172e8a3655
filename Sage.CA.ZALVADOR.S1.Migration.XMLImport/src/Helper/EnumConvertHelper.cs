/*
 * Maps a payment method name from the XML, ignoring case, to one of four target codes: CHECK,
 * CASH, CREDIT_DEBIT or ELECTRONIC.
 */
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper
{
    public class EnumConvertHelper
    {
        /// <summary>
        /// 转换支付方式
        /// </summary>
        public static string ConvertPaymentMethod(string xmlPaymentMethod)
        {
            // Unknown names return null; a null argument throws at ToUpper.
            switch (xmlPaymentMethod.ToUpper())
            {
                case "CHEQUE":
                    return "CHECK";
                case "CASH":
                    return "CASH";
                case "CREDITCARD":
                    return "CREDIT_DEBIT";
                case "DIRECTDEPOSIT":
                case "ONLINEPAYMENT":
                    return "ELECTRONIC";
                default:
                    return null;
            }
        }
    }
}
