/*
 * Serves a fixed set of sales-tax profiles to the mapping code through IEntityProvider. ListOfKeys
 * keys each profile by its TaxType text, and GetEntity resolves either that text or the numeric Id
 * back to the profile. Display text follows the current thread's culture, choosing the French name
 * when the language is French. The class holds no resources, and Dispose only sets a flag.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders
{
  public class Sage1TaxProfileProvider : IEntityProvider, IDisposable
  {
    /// <summary>
    /// These are the TaxType values that become both the keys from ListOfKeys and the record keys
    /// from GetEntity, so listed profiles need distinct values for lookups to find the intended
    /// entry.
    /// </summary>
    public const string GST_HST = "GST HST";

    public const string PST_BC = "PST BC";

    public const string PST_SK = "PST SK";

    public const string PST_MB = "PST MB";

    public const string GST = "GST";

    public const string QST = "QST";

    public const string HST = "HST";

    /// <summary>
    /// Holds five profiles with Ids 1, 2, 3, 4 and 6. MatchWords is a comma-separated list and is
    /// null for the three PST profiles.
    /// </summary>
    private readonly IList<S1TaxProfile> _s1TaxProfile = new List<S1TaxProfile>()
    {
        new S1TaxProfile(){Id = ((int)Sage1TaxProfileType.GSTHST).ToString(), TaxType = GST_HST, Name="GST/HST", NameF="TPS/TVH", MatchWords="GST,HST,TPS,TVH"},        
        new S1TaxProfile(){Id = ((int)Sage1TaxProfileType.PST_BC).ToString(), TaxType = PST_BC, Name = "PST BC", NameF="TVP BC", MatchWords=null},
        new S1TaxProfile(){Id = ((int)Sage1TaxProfileType.PST_SK).ToString(), TaxType = PST_SK, Name = "PST SK",NameF="TVP SK", MatchWords=null},
        new S1TaxProfile(){Id = ((int)Sage1TaxProfileType.PST_MB).ToString(), TaxType = PST_MB, Name = "PST MB",NameF="TVP MB", MatchWords=null},        
        new S1TaxProfile(){Id = ((int)Sage1TaxProfileType.QST).ToString(), TaxType = QST, Name = "QST",NameF="TVQ", MatchWords="QST,TVQ"},
    };

    public string EntityName
    {
      get { return "#MappingGrid_TaxProfile#"; }
    }

    public int Count
    {
      get
      {
        // Reads the list's Count property. The list is readonly and never changed here, so this is
        // always 5.
        return this._s1TaxProfile.Count;
      }
    }

    public IDataEntity GetEntity(string id)
    {
      
        if (string.IsNullOrEmpty(id) || this._s1TaxProfile == null)
          return new Sage.UK.ZALVADOR.S50.Migration.Common.DataRecord(string.Empty, null);
        // The id is the enum value as a string, so GST/HST is "1" and QST is "6", or the TaxType key from ListOfKeys.
        Sage1TaxProfileProvider.S1TaxProfile s1TaxProfile = this._s1TaxProfile.FirstOrDefault<Sage1TaxProfileProvider.S1TaxProfile>(p => p.Id == id || p.TaxType == id);
        // A null or empty id and an unmatched id both give a DataRecord with an empty key and a
        // null value, not a NullDataRecord; "GST" or "5" lands here because no profile has that
        // TaxType or Id.
        if (s1TaxProfile == null)
          return new Sage.UK.ZALVADOR.S50.Migration.Common.DataRecord(string.Empty, null);
      // The record is keyed by TaxType, so "2" and "PST BC" both return a record keyed "PST BC",
      // matching the key ListOfKeys gave out.
      return new Sage.UK.ZALVADOR.S50.Migration.Common.DataRecord(s1TaxProfile.TaxType, s1TaxProfile);
        }

    public IEnumerable<IIndexItem> ListOfKeys()
    {
      if (this._s1TaxProfile == null)
        return null;
      // Keys are TaxType rather than Id; GetEntity looks profiles up by either.
      return this._s1TaxProfile.Select<Sage1TaxProfileProvider.S1TaxProfile, IndexItem>(p => new IndexItem(p.TaxType, this.FormatDescription(p), CreateTags(p)));
    }

    private Dictionary<string, string> CreateTags(Sage1TaxProfileProvider.S1TaxProfile taxProfile)
    {
      // Name and NameF fall back to an empty string, but MatchWords is passed through as is, so
      // the PST tags carry a null MatchWords value.
      return new Dictionary<string, string>() {
        ["TaxType"] = taxProfile.TaxType,
        ["Name"] = taxProfile.Name ?? "",
        ["NameF"] = taxProfile.NameF ?? "",
        ["MatchWords"] = taxProfile.MatchWords
      };
    }

    private string FormatDescription(Sage1TaxProfileProvider.S1TaxProfile taxProfile)
    {
      StringBuilder stringBuilder = new StringBuilder();

            // TwoLetterISOLanguageName gives "fr" for any French culture such as fr-CA, so there
            // GST/HST is shown as "TPS/TVH" and elsewhere as "GST/HST". Because this reads the
            // calling thread's culture, the same profile can be described differently on different
            // threads.
            string language = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();
            stringBuilder.Append(language == "fr" || language == "fr-ca" ? taxProfile.NameF : taxProfile.Name);
      return stringBuilder.ToString();
    }

    public class S1TaxProfile
    {
      public string Id { get; set; }

      public string TaxType { get; set; }

      public string Name { get; set; }

      public string NameF { get; set; }

      public string MatchWords { get; set; }
    }

    /// <summary>
    /// GST = 5 and HST = 7 appear only here and in the constants, while the list's Ids are built
    /// from the other numbers.
    /// </summary>
    public enum Sage1TaxProfileType
    {
      GSTHST = 1,
      PST_BC,
      PST_SK,
      PST_MB,
      GST, 
      QST,
      HST, 
    }

    #region IDisposable Support
    private bool disposedValue = false; // To detect redundant calls

    /// <summary>
    /// Nothing is released here: the first call sets the flag and later calls do nothing.
    /// </summary>
    protected virtual void Dispose(bool disposing)
    {
      if (!disposedValue)
      {
        disposedValue = true;
      }
    }

    // This code added to correctly implement the disposable pattern.
    public void Dispose()
    {
      // Do not change this code. Put cleanup code in Dispose(bool disposing) above.
      Dispose(true);
    }
    #endregion
  }
}
