/*
 * Query carries SQL text plus an optional list of named, typed parameter values (QueryFilter);
 * GetCompanyOth returns the default query that S50CompanyOth provides.
 */
using System.Collections.Generic;
using System.Data;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class Query
    {
        public Query()
        {
        }

        public Query(string sqlQuery)
        {
            this.SqlQuery = sqlQuery;
        }

        /// <summary>
        /// The query of the company options record (S50CompanyOth).
        /// </summary>
        public static Query GetCompanyOth()
        {
            return new Entities.S50CompanyOth().GetDefaultQuery();
        }

        public string SqlQuery { get; set; }
        
        /// <summary>
        /// Neither constructor initialises Filter, so it stays null until a caller assigns a list.
        /// </summary>
        public List<QueryFilter> Filter { get; set; }
    }
    
    public class QueryFilter
    {
        public string Name { get; set; }

        public DbType DataType { get; set; }

        public object Value { get; set; }
    }
   
}
