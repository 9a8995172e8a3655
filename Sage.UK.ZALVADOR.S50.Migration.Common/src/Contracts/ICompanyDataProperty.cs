/*
 * Three settable strings, Key, Value and Description, for one company data property.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface ICompanyDataProperty
        {
        String Key { get; set; }
        String Value { get; set; }
        String Description { get; set; }
        }
    }
