/*
 * Exposes one ControlData record as typed properties that XmlSerializer can read and write. Each
 * property getter casts the value GetField returns for a fixed upper-case key, and each setter
 * passes the value to SetField under the same key. Read and Write pass a record number to the
 * object the constructor gets from CreateFileBaseObject, and return its success flag. The
 * Get/SetTaxRate* helpers reach the numbered tax properties T0 to T99 by building a property name
 * from an index and calling GetProperty or SetProperty. Serializing calls every public getter, and
 * deserializing calls the parameterless constructor and then the setters.
 */
using System;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
   /// <summary>
   /// Sets the XML root element to ControlData. Without this attribute, XmlSerializer would name
   /// the root after the class, S50ControlData, so the root name stays fixed only while this string
   /// does.
   /// </summary>
   [XmlRootAttribute("ControlData")]
   public class S50ControlData : S50FileBase
   {
      /// <summary>
      /// Built once in the constructor and used only by Read and Write. It is private, so
      /// XmlSerializer neither writes nor reads it, and none of the property accessors in this
      /// class touch it.
      /// </summary>
      private FenveTec.ControlData _object;
      /// <summary>
      /// Starts false and becomes true on the first Dispose(bool) call. Nothing in this class
      /// resets it, and only Dispose reads it.
      /// </summary>
      private bool _disposed = false;

      #region IDisposable Members

      /// <summary>
      /// Records that disposal ran, then forwards the same disposing flag to the base class. The
      /// forwarding happens on every call, including a second call on an instance already marked
      /// disposed.
      /// </summary>
      protected override void Dispose(bool disposing)
      {
         if (!this._disposed)
         {
         }
         // Set outside the if, so the flag ends up true whatever it was before. Because it is set
         // before the base call, it stays true even if base.Dispose throws.
         this._disposed = true;
         // Call Dispose in the base class.
         base.Dispose(disposing);
      }
      #endregion

      /// <summary>
      /// Public and parameterless because XmlSerializer needs such a constructor to create
      /// instances while deserializing. Each ControlData element read therefore runs
      /// CreateFileBaseObject before any property setter is called.
      /// </summary>
      public S50ControlData()
      {
         // The explicit cast throws InvalidCastException during construction if the returned
         // object is not a FenveTec.ControlData. A null result passes the cast, and the
         // failure appears only at the first Read or Write. "ControlData" is the same name the
         // XmlRoot attribute uses.
         _object = (FenveTec.ControlData)CreateFileBaseObject("ControlData");
      }

      /// <summary>
      /// Passes the record number unchanged to _object and returns its bool as is. Nothing is
      /// caught here, so an exception from _object reaches the caller. XmlSerializer ignores
      /// methods, so Read and Write play no part in the XML form.
      /// </summary>
      public bool Read(int lRecNo)
      {
         return _object.Read(lRecNo);
      }

      /// <summary>
      /// Has the same shape as Read. Only the record number is passed on; this method does not
      /// collect values from the properties of this instance itself.
      /// </summary>
      public bool Write(int lRecNo)
      {
         return _object.Write(lRecNo);
      }

      /// <summary>
      /// Every property from here on has the same two-line body: the getter casts GetField for a
      /// fixed key, and the setter passes the value to SetField under that key. The key is a string
      /// literal paired with the property by hand, so a misspelt key still compiles.
      /// </summary>
      public int AccrualsNo
      {
         // The cast runs on each read. If GetField yields null, or a value that does not convert
         // to int, this getter throws instead of returning a default, and a throw during XML
         // serialization stops the whole write.
         get { return (int)GetField("ACCRUALS_NO"); }
         // Forwards any int, including zero and negatives; this class makes no range check.
         set { SetField("ACCRUALS_NO", value); }
      }

      /// <summary>
      /// XmlSerializer names the element after the property, BaddebtsNo, not after the key
      /// BADDEBTS_NO. Renaming the property changes the XML element name, while editing the key
      /// string changes only what is passed to GetField and SetField.
      /// </summary>
      public int BaddebtsNo
      {
         get { return (int)GetField("BADDEBTS_NO"); }
         set { SetField("BADDEBTS_NO", value); }
      }

      /// <summary>
      /// The keys follow one rule: split the property name where a capital letter starts a word,
      /// then upper-case the parts and join them with underscores. So CreditorsNo becomes
      /// CREDITORS_NO.
      /// </summary>
      public int CreditorsNo
      {
         get { return (int)GetField("CREDITORS_NO"); }
         set { SetField("CREDITORS_NO", value); }
      }

      public int DebtorsNo
      {
         get { return (int)GetField("DEBTORS_NO"); }
         set { SetField("DEBTORS_NO", value); }
      }

      public int DefbankNo
      {
         get { return (int)GetField("DEFBANK_NO"); }
         set { SetField("DEFBANK_NO", value); }
      }

      public int DeffinanceNo
      {
         get { return (int)GetField("DEFFINANCE_NO"); }
         set { SetField("DEFFINANCE_NO", value); }
      }

      public int DefrevalueNo
      {
         get { return (int)GetField("DEFREVALUE_NO"); }
         set { SetField("DEFREVALUE_NO", value); }
      }

      public int DefsalesNo
      {
         get { return (int)GetField("DEFSALES_NO"); }
         set { SetField("DEFSALES_NO", value); }
      }

      /// <summary>
      /// LastCredit through LastSop are plain int keys like the counters above. The setter passes
      /// exactly the value given and does not compare it with the current value.
      /// </summary>
      public int LastCredit
      {
         get { return (int)GetField("LAST_CREDIT"); }
         set { SetField("LAST_CREDIT", value); }
      }

      public int LastGdn
      {
         get { return (int)GetField("LAST_GDN"); }
         set { SetField("LAST_GDN", value); }
      }

      public int LastGrn
      {
         get { return (int)GetField("LAST_GRN"); }
         set { SetField("LAST_GRN", value); }
      }

      public int LastInvoice
      {
         get { return (int)GetField("LAST_INVOICE"); }
         set { SetField("LAST_INVOICE", value); }
      }

      public int LastPop
      {
         get { return (int)GetField("LAST_POP"); }
         set { SetField("LAST_POP", value); }
      }

      public int LastSop
      {
         get { return (int)GetField("LAST_SOP"); }
         set { SetField("LAST_SOP", value); }
      }

      /// <summary>
      /// Only capital letters start a new segment, so ManualadjustmentsNo gives
      /// MANUALADJUSTMENTS_NO with no underscore inside the first word.
      /// </summary>
      public int ManualadjustmentsNo
      {
         get { return (int)GetField("MANUALADJUSTMENTS_NO"); }
         set { SetField("MANUALADJUSTMENTS_NO", value); }
      }

      public int MispostingsNo
      {
         get { return (int)GetField("MISPOSTINGS_NO"); }
         set { SetField("MISPOSTINGS_NO", value); }
      }

      /// <summary>
      /// Of is its own segment here, giving NO_OF_ASSETS. The same pattern holds for every NoOf
      /// property down to NoOfUsage.
      /// </summary>
      public int NoOfAssets
      {
         get { return (int)GetField("NO_OF_ASSETS"); }
         set { SetField("NO_OF_ASSETS", value); }
      }

      public int NoOfBank
      {
         get { return (int)GetField("NO_OF_BANK"); }
         set { SetField("NO_OF_BANK", value); }
      }

      public int NoOfContacts
      {
         get { return (int)GetField("NO_OF_CONTACTS"); }
         set { SetField("NO_OF_CONTACTS", value); }
      }

      public int NoOfHeaders
      {
         get { return (int)GetField("NO_OF_HEADERS"); }
         set { SetField("NO_OF_HEADERS", value); }
      }

      public int NoOfInvoice
      {
         get { return (int)GetField("NO_OF_INVOICE"); }
         set { SetField("NO_OF_INVOICE", value); }
      }

      public int NoOfNominal
      {
         get { return (int)GetField("NO_OF_NOMINAL"); }
         set { SetField("NO_OF_NOMINAL", value); }
      }

      public int NoOfPop
      {
         get { return (int)GetField("NO_OF_POP"); }
         set { SetField("NO_OF_POP", value); }
      }

      public int NoOfPurchase
      {
         get { return (int)GetField("NO_OF_PURCHASE"); }
         set { SetField("NO_OF_PURCHASE", value); }
      }

      public int NoOfSales
      {
         get { return (int)GetField("NO_OF_SALES"); }
         set { SetField("NO_OF_SALES", value); }
      }

      public int NoOfSop
      {
         get { return (int)GetField("NO_OF_SOP"); }
         set { SetField("NO_OF_SOP", value); }
      }

      public int NoOfSplits
      {
         get { return (int)GetField("NO_OF_SPLITS"); }
         set { SetField("NO_OF_SPLITS", value); }
      }

      public int NoOfStock
      {
         get { return (int)GetField("NO_OF_STOCK"); }
         set { SetField("NO_OF_STOCK", value); }
      }

      public int NoOfUsage
      {
         get { return (int)GetField("NO_OF_USAGE"); }
         set { SetField("NO_OF_USAGE", value); }
      }

      /// <summary>
      /// Like every int key in this group, PDISCOUNT_NO appears twice, once in the getter and once
      /// in the setter. Both literals have to change together.
      /// </summary>
      public int PdiscountNo
      {
         get { return (int)GetField("PDISCOUNT_NO"); }
         set { SetField("PDISCOUNT_NO", value); }
      }

      public int PlyearacNo
      {
         get { return (int)GetField("PLYEARAC_NO"); }
         set { SetField("PLYEARAC_NO", value); }
      }

      public int PrepaymentsNo
      {
         get { return (int)GetField("PREPAYMENTS_NO"); }
         set { SetField("PREPAYMENTS_NO", value); }
      }

      public int ProtectNo
      {
         get { return (int)GetField("PROTECT_NO"); }
         set { SetField("PROTECT_NO", value); }
      }
      public int PtaxNo
      {
         get { return (int)GetField("PTAX_NO"); }
         set { SetField("PTAX_NO", value); }
      }

      /// <summary>
      /// DateTime is a value type, so a null from GetField makes the cast throw. XmlSerializer
      /// writes the value as xs:dateTime with an offset, a Z, or neither, depending on the value's
      /// Kind, so the same instant can be written differently.
      /// </summary>
      public DateTime RecordCreateDate
      {
         get { return (DateTime)GetField("RECORD_CREATE_DATE"); }
         set { SetField("RECORD_CREATE_DATE", value); }
      }

      /// <summary>
      /// The only Int16 property. Its getter casts to Int16, unlike the int counters and the sbyte
      /// tax flags, so the value under RECORD_DELETED has to convert to a 16-bit integer.
      /// </summary>
      public Int16 RecordDeleted
      {
         get { return (Int16)GetField("RECORD_DELETED"); }
         set { SetField("RECORD_DELETED", value); }
      }

      /// <summary>
      /// Handled the same way as RecordCreateDate. This class never assigns either date itself;
      /// only a caller or the XML reader calls these setters.
      /// </summary>
      public DateTime RecordModifyDate
      {
         get { return (DateTime)GetField("RECORD_MODIFY_DATE"); }
         set { SetField("RECORD_MODIFY_DATE", value); }
      }

      public int SdiscountNo
      {
         get { return (int)GetField("SDISCOUNT_NO"); }
         set { SetField("SDISCOUNT_NO", value); }
      }

      public int StaxNo
      {
         get { return (int)GetField("STAX_NO"); }
         set { SetField("STAX_NO", value); }
      }

      public int SuspenseNo
      {
         get { return (int)GetField("SUSPENSE_NO"); }
         set { SetField("SUSPENSE_NO", value); }
      }

      /// <summary>
      /// Builds a property name from the index and passes it, with this instance, to GetProperty.
      /// Index 7 gives "T7Description" and 42 gives "T42Description". Only 0 to 99 match properties
      /// declared here; 100 gives "T100Description" and -1 gives "T-1Description", and neither
      /// exists.
      /// </summary>
      public string GetTaxRateDescription(int index)
      {
         // GetProperty's result is returned with no cast, so its type converts implicitly to
         // string here. The same call shape returns sbyte and double in the helpers below.
         return GetProperty(this, string.Format("T{0}Description", index));
      }

      /// <summary>
      /// Mirrors the getter: it builds the same name from the index and passes the string on
      /// unchanged, null included. SetTaxRateDescription(3, "x") builds "T3Description", the name
      /// of the T3Description property further down.
      /// </summary>
      public void SetTaxRateDescription(int index, string value)
      {
         SetProperty(this, string.Format("T{0}Description", index), value);
      }

      /// <summary>
      /// Slot 0 of the numbered tax properties T0 to T99. Each slot has six properties
      /// (Description, Europurchase, Eurosale, Inuse, Rate, Related) with keys T{n}_DESCRIPTION and
      /// so on, and the index helpers around here build exactly these names.
      /// </summary>
      public string T0Description
      {
         // The cast to string lets null through, unlike the value-type getters. By default
         // XmlSerializer writes no element for a null string, while an empty string gives an empty
         // element.
         get { return (string)GetField("T0_DESCRIPTION"); }
         set { SetField("T0_DESCRIPTION", value); }
      }

      /// <summary>
      /// Returns sbyte, the same type as T0Europurchase and its siblings. Index 12 builds
      /// "T12Europurchase".
      /// </summary>
      public sbyte GetTaxRateEuropurchase(int index)
      {
         return GetProperty(this, string.Format("T{0}Europurchase", index));
      }

      /// <summary>
      /// The value parameter is sbyte, so a caller holding an int variable must cast explicitly. An
      /// int constant from -128 to 127 converts implicitly, and a constant outside that range is a
      /// compile error.
      /// </summary>
      public void SetTaxRateEuropurchase(int index, sbyte value)
      {
         SetProperty(this, string.Format("T{0}Europurchase", index), value);
      }

      /// <summary>
      /// The key upper-cases the whole suffix word, so the lower-case p inside Europurchase adds no
      /// extra underscore: T0_EUROPURCHASE.
      /// </summary>
      public sbyte T0Europurchase
      {
         get { return (sbyte)GetField("T0_EUROPURCHASE"); }
         set { SetField("T0_EUROPURCHASE", value); }
      }

      /// <summary>
      /// Uses the same suffix as the properties, "Eurosale" with a lower-case s, so index 1 builds
      /// "T1Eurosale".
      /// </summary>
      public sbyte GetTaxRateEurosale(int index)
      {
         return GetProperty(this, string.Format("T{0}Eurosale", index));
      }

      /// <summary>
      /// There is no index check: SetTaxRateEurosale(99, v) and SetTaxRateEurosale(150, v) both
      /// reach SetProperty. Only the first name, "T99Eurosale", matches a property here.
      /// </summary>
      public void SetTaxRateEurosale(int index, sbyte value)
      {
         SetProperty(this, string.Format("T{0}Eurosale", index), value);
      }

      public sbyte T0Eurosale
      {
         get { return (sbyte)GetField("T0_EUROSALE"); }
         set { SetField("T0_EUROSALE", value); }
      }

      /// <summary>
      /// The method name says InUse, but the built name uses "Inuse", spelled as the properties
      /// T0Inuse to T99Inuse are. Index 4 yields "T4Inuse".
      /// </summary>
      public sbyte GetTaxRateInUse(int index)
      {
         return GetProperty(this, string.Format("T{0}Inuse", index));
      }

      /// <summary>
      /// The spelling in the format string follows the property names, not the method name. "InUse"
      /// here would build names that differ in case from every T{n}Inuse property.
      /// </summary>
      public void SetTaxRateInUse(int index, sbyte value)
      {
         SetProperty(this, string.Format("T{0}Inuse", index), value);
      }

      /// <summary>
      /// Key T0_INUSE. Inuse counts as one word, so no underscore separates IN and USE.
      /// </summary>
      public sbyte T0Inuse
      {
         get { return (sbyte)GetField("T0_INUSE"); }
         set { SetField("T0_INUSE", value); }
      }

      /// <summary>
      /// The only helper whose suffix is "Rate" alone. Index 20 builds "T20Rate", the name of the
      /// double property T20Rate with key T20_RATE.
      /// </summary>
      public double GetTaxRate(int index)
      {
         return GetProperty(this, string.Format("T{0}Rate", index));
      }

      /// <summary>
      /// Takes a double and passes it on with no range check, so negative values, NaN and infinity
      /// all reach SetProperty.
      /// </summary>
      public void SetTaxRate(int index, double value)
      {
         SetProperty(this, string.Format("T{0}Rate", index), value);
      }

      /// <summary>
      /// XmlSerializer writes doubles with culture-invariant formatting, so the T0Rate element text
      /// does not depend on the machine's culture.
      /// </summary>
      public double T0Rate
      {
         get { return (double)GetField("T0_RATE"); }
         set { SetField("T0_RATE", value); }
      }

      /// <summary>
      /// Index 0 builds "T0Related", the property a few members below this pair of helpers.
      /// </summary>
      public sbyte GetTaxRateRelated(int index)
      {
         return GetProperty(this, string.Format("T{0}Related", index));
      }

      /// <summary>
      /// Passes the sbyte unchanged. As with the other setter helpers, an index outside 0 to 99
      /// builds a name that no property in this class has.
      /// </summary>
      public void SetTaxRateRelated(int index, sbyte value)
      {
         SetProperty(this, string.Format("T{0}Related", index), value);
      }

      /// <summary>
      /// Related is the last of the six names in a slot, which is why it closes each group. Its key
      /// follows the same T{n}_{WORD} rule.
      /// </summary>
      public sbyte T0Related
      {
         get { return (sbyte)GetField("T0_RELATED"); }
         set { SetField("T0_RELATED", value); }
      }

      /// <summary>
      /// Properties are ordered by comparing their names as text, so T10 to T19 come straight after
      /// T0 and before T1. The same ordering puts each single-digit slot after its tens block: T1
      /// after T19, T2 after T29, and so on up to T9 at the end.
      /// </summary>
      public string T10Description
      {
         get { return (string)GetField("T10_DESCRIPTION"); }
         set { SetField("T10_DESCRIPTION", value); }
      }

      /// <summary>
      /// GetTaxRateEuropurchase(10) builds "T10Europurchase", the name of this property. Its getter
      /// reads GetField with "T10_EUROPURCHASE"; the two strings differ only by the underscore and
      /// the case of the word.
      /// </summary>
      public sbyte T10Europurchase
      {
         get { return (sbyte)GetField("T10_EUROPURCHASE"); }
         set { SetField("T10_EUROPURCHASE", value); }
      }

      public sbyte T10Eurosale
      {
         get { return (sbyte)GetField("T10_EUROSALE"); }
         set { SetField("T10_EUROSALE", value); }
      }

      public sbyte T10Inuse
      {
         get { return (sbyte)GetField("T10_INUSE"); }
         set { SetField("T10_INUSE", value); }
      }

      public double T10Rate
      {
         get { return (double)GetField("T10_RATE"); }
         set { SetField("T10_RATE", value); }
      }

      public sbyte T10Related
      {
         get { return (sbyte)GetField("T10_RELATED"); }
         set { SetField("T10_RELATED", value); }
      }

      public string T11Description
      {
         get { return (string)GetField("T11_DESCRIPTION"); }
         set { SetField("T11_DESCRIPTION", value); }
      }

      public sbyte T11Europurchase
      {
         get { return (sbyte)GetField("T11_EUROPURCHASE"); }
         set { SetField("T11_EUROPURCHASE", value); }
      }

      /// <summary>
      /// Index 11 with the Eurosale helpers builds "T11Eurosale". As an sbyte, the value can only
      /// be -128 to 127, and the setter accepts nothing wider unless the caller casts explicitly.
      /// </summary>
      public sbyte T11Eurosale
      {
         get { return (sbyte)GetField("T11_EUROSALE"); }
         set { SetField("T11_EUROSALE", value); }
      }

      public sbyte T11Inuse
      {
         get { return (sbyte)GetField("T11_INUSE"); }
         set { SetField("T11_INUSE", value); }
      }

      public double T11Rate
      {
         get { return (double)GetField("T11_RATE"); }
         set { SetField("T11_RATE", value); }
      }

      public sbyte T11Related
      {
         get { return (sbyte)GetField("T11_RELATED"); }
         set { SetField("T11_RELATED", value); }
      }

      public string T12Description
      {
         get { return (string)GetField("T12_DESCRIPTION"); }
         set { SetField("T12_DESCRIPTION", value); }
      }

      public sbyte T12Europurchase
      {
         get { return (sbyte)GetField("T12_EUROPURCHASE"); }
         set { SetField("T12_EUROPURCHASE", value); }
      }

      public sbyte T12Eurosale
      {
         get { return (sbyte)GetField("T12_EUROSALE"); }
         set { SetField("T12_EUROSALE", value); }
      }

      /// <summary>
      /// The indexed helpers reach slot 12 by the name "T12Inuse", and the property then uses the
      /// key "T12_INUSE". The number appears in both strings and must agree between them.
      /// </summary>
      public sbyte T12Inuse
      {
         get { return (sbyte)GetField("T12_INUSE"); }
         set { SetField("T12_INUSE", value); }
      }

      public double T12Rate
      {
         get { return (double)GetField("T12_RATE"); }
         set { SetField("T12_RATE", value); }
      }

      public sbyte T12Related
      {
         get { return (sbyte)GetField("T12_RELATED"); }
         set { SetField("T12_RELATED", value); }
      }

      public string T13Description
      {
         get { return (string)GetField("T13_DESCRIPTION"); }
         set { SetField("T13_DESCRIPTION", value); }
      }

      public sbyte T13Europurchase
      {
         get { return (sbyte)GetField("T13_EUROPURCHASE"); }
         set { SetField("T13_EUROPURCHASE", value); }
      }

      public sbyte T13Eurosale
      {
         get { return (sbyte)GetField("T13_EUROSALE"); }
         set { SetField("T13_EUROSALE", value); }
      }

      public sbyte T13Inuse
      {
         get { return (sbyte)GetField("T13_INUSE"); }
         set { SetField("T13_INUSE", value); }
      }

      /// <summary>
      /// Trace: SetTaxRate(13, 20.0) builds "T13Rate" and passes 20.0 to SetProperty. Calling this
      /// setter directly hands the same 20.0 to SetField under "T13_RATE", with no rounding or
      /// range check on the way.
      /// </summary>
      public double T13Rate
      {
         get { return (double)GetField("T13_RATE"); }
         set { SetField("T13_RATE", value); }
      }

      public sbyte T13Related
      {
         get { return (sbyte)GetField("T13_RELATED"); }
         set { SetField("T13_RELATED", value); }
      }

      public string T14Description
      {
         get { return (string)GetField("T14_DESCRIPTION"); }
         set { SetField("T14_DESCRIPTION", value); }
      }

      public sbyte T14Europurchase
      {
         get { return (sbyte)GetField("T14_EUROPURCHASE"); }
         set { SetField("T14_EUROPURCHASE", value); }
      }

      public sbyte T14Eurosale
      {
         get { return (sbyte)GetField("T14_EUROSALE"); }
         set { SetField("T14_EUROSALE", value); }
      }

      public sbyte T14Inuse
      {
         get { return (sbyte)GetField("T14_INUSE"); }
         set { SetField("T14_INUSE", value); }
      }

      public double T14Rate
      {
         get { return (double)GetField("T14_RATE"); }
         set { SetField("T14_RATE", value); }
      }

      /// <summary>
      /// Related is sbyte like Europurchase, Eurosale and Inuse, so four of the six properties in
      /// each slot share that type.
      /// </summary>
      public sbyte T14Related
      {
         get { return (sbyte)GetField("T14_RELATED"); }
         set { SetField("T14_RELATED", value); }
      }

      /// <summary>
      /// The string cast passes both null and "" through. When serializing, "" gives an empty
      /// T15Description element and null gives none. On reading, an absent element leaves this
      /// setter uncalled.
      /// </summary>
      public string T15Description
      {
         get { return (string)GetField("T15_DESCRIPTION"); }
         set { SetField("T15_DESCRIPTION", value); }
      }

      public sbyte T15Europurchase
      {
         get { return (sbyte)GetField("T15_EUROPURCHASE"); }
         set { SetField("T15_EUROPURCHASE", value); }
      }

      public sbyte T15Eurosale
      {
         get { return (sbyte)GetField("T15_EUROSALE"); }
         set { SetField("T15_EUROSALE", value); }
      }

      public sbyte T15Inuse
      {
         get { return (sbyte)GetField("T15_INUSE"); }
         set { SetField("T15_INUSE", value); }
      }

      public double T15Rate
      {
         get { return (double)GetField("T15_RATE"); }
         set { SetField("T15_RATE", value); }
      }

      public sbyte T15Related
      {
         get { return (sbyte)GetField("T15_RELATED"); }
         set { SetField("T15_RELATED", value); }
      }

      public string T16Description
      {
         get { return (string)GetField("T16_DESCRIPTION"); }
         set { SetField("T16_DESCRIPTION", value); }
      }

      /// <summary>
      /// Slot 16 has the same member types as every slot: string for Description, double for Rate
      /// and sbyte for the other four. This is what lets one set of indexed helpers serve all
      /// slots.
      /// </summary>
      public sbyte T16Europurchase
      {
         get { return (sbyte)GetField("T16_EUROPURCHASE"); }
         set { SetField("T16_EUROPURCHASE", value); }
      }

      public sbyte T16Eurosale
      {
         get { return (sbyte)GetField("T16_EUROSALE"); }
         set { SetField("T16_EUROSALE", value); }
      }

      public sbyte T16Inuse
      {
         get { return (sbyte)GetField("T16_INUSE"); }
         set { SetField("T16_INUSE", value); }
      }

      public double T16Rate
      {
         get { return (double)GetField("T16_RATE"); }
         set { SetField("T16_RATE", value); }
      }

      public sbyte T16Related
      {
         get { return (sbyte)GetField("T16_RELATED"); }
         set { SetField("T16_RELATED", value); }
      }

      public string T17Description
      {
         get { return (string)GetField("T17_DESCRIPTION"); }
         set { SetField("T17_DESCRIPTION", value); }
      }

      public sbyte T17Europurchase
      {
         get { return (sbyte)GetField("T17_EUROPURCHASE"); }
         set { SetField("T17_EUROPURCHASE", value); }
      }

      /// <summary>
      /// string.Format writes 17 with no leading zero, so the Eurosale helpers build exactly
      /// "T17Eurosale"; a name like "T017Eurosale" is never produced.
      /// </summary>
      public sbyte T17Eurosale
      {
         get { return (sbyte)GetField("T17_EUROSALE"); }
         set { SetField("T17_EUROSALE", value); }
      }

      public sbyte T17Inuse
      {
         get { return (sbyte)GetField("T17_INUSE"); }
         set { SetField("T17_INUSE", value); }
      }

      public double T17Rate
      {
         get { return (double)GetField("T17_RATE"); }
         set { SetField("T17_RATE", value); }
      }

      public sbyte T17Related
      {
         get { return (sbyte)GetField("T17_RELATED"); }
         set { SetField("T17_RELATED", value); }
      }

      public string T18Description
      {
         get { return (string)GetField("T18_DESCRIPTION"); }
         set { SetField("T18_DESCRIPTION", value); }
      }

      public sbyte T18Europurchase
      {
         get { return (sbyte)GetField("T18_EUROPURCHASE"); }
         set { SetField("T18_EUROPURCHASE", value); }
      }

      public sbyte T18Eurosale
      {
         get { return (sbyte)GetField("T18_EUROSALE"); }
         set { SetField("T18_EUROSALE", value); }
      }

      /// <summary>
      /// XmlSerializer writes this as an element named T18Inuse that holds a number, because the
      /// type is sbyte rather than bool. The value 1 is written as 1, not as true.
      /// </summary>
      public sbyte T18Inuse
      {
         get { return (sbyte)GetField("T18_INUSE"); }
         set { SetField("T18_INUSE", value); }
      }

      public double T18Rate
      {
         get { return (double)GetField("T18_RATE"); }
         set { SetField("T18_RATE", value); }
      }

      public sbyte T18Related
      {
         get { return (sbyte)GetField("T18_RELATED"); }
         set { SetField("T18_RELATED", value); }
      }

      public string T19Description
      {
         get { return (string)GetField("T19_DESCRIPTION"); }
         set { SetField("T19_DESCRIPTION", value); }
      }

      public sbyte T19Europurchase
      {
         get { return (sbyte)GetField("T19_EUROPURCHASE"); }
         set { SetField("T19_EUROPURCHASE", value); }
      }

      public sbyte T19Eurosale
      {
         get { return (sbyte)GetField("T19_EUROSALE"); }
         set { SetField("T19_EUROSALE", value); }
      }

      public sbyte T19Inuse
      {
         get { return (sbyte)GetField("T19_INUSE"); }
         set { SetField("T19_INUSE", value); }
      }

      /// <summary>
      /// Reading this getter twice makes two GetField calls; nothing in this class caches a value
      /// between reads.
      /// </summary>
      public double T19Rate
      {
         get { return (double)GetField("T19_RATE"); }
         set { SetField("T19_RATE", value); }
      }

      public sbyte T19Related
      {
         get { return (sbyte)GetField("T19_RELATED"); }
         set { SetField("T19_RELATED", value); }
      }

      /// <summary>
      /// Slot 1 is declared after T19 because of the text ordering of names.
      /// GetTaxRateDescription(1) builds "T1Description", and that name match does not depend on
      /// where the property sits in the file.
      /// </summary>
      public string T1Description
      {
         get { return (string)GetField("T1_DESCRIPTION"); }
         set { SetField("T1_DESCRIPTION", value); }
      }

      public sbyte T1Europurchase
      {
         get { return (sbyte)GetField("T1_EUROPURCHASE"); }
         set { SetField("T1_EUROPURCHASE", value); }
      }

      public sbyte T1Eurosale
      {
         get { return (sbyte)GetField("T1_EUROSALE"); }
         set { SetField("T1_EUROSALE", value); }
      }

      public sbyte T1Inuse
      {
         get { return (sbyte)GetField("T1_INUSE"); }
         set { SetField("T1_INUSE", value); }
      }

      public double T1Rate
      {
         get { return (double)GetField("T1_RATE"); }
         set { SetField("T1_RATE", value); }
      }

      /// <summary>
      /// If GetField yields null for T1_RELATED, the cast to sbyte throws. So the sbyte flags
      /// cannot report a missing value the way the string descriptions can.
      /// </summary>
      public sbyte T1Related
      {
         get { return (sbyte)GetField("T1_RELATED"); }
         set { SetField("T1_RELATED", value); }
      }

      public string T20Description
      {
         get { return (string)GetField("T20_DESCRIPTION"); }
         set { SetField("T20_DESCRIPTION", value); }
      }

      /// <summary>
      /// XmlSerializer matches element names case-sensitively. An element named t20europurchase in
      /// the input does not reach this setter; only T20Europurchase does.
      /// </summary>
      public sbyte T20Europurchase
      {
         get { return (sbyte)GetField("T20_EUROPURCHASE"); }
         set { SetField("T20_EUROPURCHASE", value); }
      }

      public sbyte T20Eurosale
      {
         get { return (sbyte)GetField("T20_EUROSALE"); }
         set { SetField("T20_EUROSALE", value); }
      }

      public sbyte T20Inuse
      {
         get { return (sbyte)GetField("T20_INUSE"); }
         set { SetField("T20_INUSE", value); }
      }

      public double T20Rate
      {
         get { return (double)GetField("T20_RATE"); }
         set { SetField("T20_RATE", value); }
      }

      public sbyte T20Related
      {
         get { return (sbyte)GetField("T20_RELATED"); }
         set { SetField("T20_RELATED", value); }
      }

      public string T21Description
      {
         get { return (string)GetField("T21_DESCRIPTION"); }
         set { SetField("T21_DESCRIPTION", value); }
      }

      public sbyte T21Europurchase
      {
         get { return (sbyte)GetField("T21_EUROPURCHASE"); }
         set { SetField("T21_EUROPURCHASE", value); }
      }

      public sbyte T21Eurosale
      {
         get { return (sbyte)GetField("T21_EUROSALE"); }
         set { SetField("T21_EUROSALE", value); }
      }

      /// <summary>
      /// Index 21 with GetTaxRateInUse builds "T21Inuse". The lower-case u comes from the format
      /// string, not from the helper's InUse spelling.
      /// </summary>
      public sbyte T21Inuse
      {
         get { return (sbyte)GetField("T21_INUSE"); }
         set { SetField("T21_INUSE", value); }
      }

      public double T21Rate
      {
         get { return (double)GetField("T21_RATE"); }
         set { SetField("T21_RATE", value); }
      }

      public sbyte T21Related
      {
         get { return (sbyte)GetField("T21_RELATED"); }
         set { SetField("T21_RELATED", value); }
      }

      public string T22Description
      {
         get { return (string)GetField("T22_DESCRIPTION"); }
         set { SetField("T22_DESCRIPTION", value); }
      }

      public sbyte T22Europurchase
      {
         get { return (sbyte)GetField("T22_EUROPURCHASE"); }
         set { SetField("T22_EUROPURCHASE", value); }
      }

      public sbyte T22Eurosale
      {
         get { return (sbyte)GetField("T22_EUROSALE"); }
         set { SetField("T22_EUROSALE", value); }
      }

      public sbyte T22Inuse
      {
         get { return (sbyte)GetField("T22_INUSE"); }
         set { SetField("T22_INUSE", value); }
      }

      /// <summary>
      /// A double Rate accepts NaN and infinities with no check here, and XmlSerializer writes them
      /// as NaN, INF and -INF.
      /// </summary>
      public double T22Rate
      {
         get { return (double)GetField("T22_RATE"); }
         set { SetField("T22_RATE", value); }
      }

      public sbyte T22Related
      {
         get { return (sbyte)GetField("T22_RELATED"); }
         set { SetField("T22_RELATED", value); }
      }

      public string T23Description
      {
         get { return (string)GetField("T23_DESCRIPTION"); }
         set { SetField("T23_DESCRIPTION", value); }
      }

      public sbyte T23Europurchase
      {
         get { return (sbyte)GetField("T23_EUROPURCHASE"); }
         set { SetField("T23_EUROPURCHASE", value); }
      }

      public sbyte T23Eurosale
      {
         get { return (sbyte)GetField("T23_EUROSALE"); }
         set { SetField("T23_EUROSALE", value); }
      }

      public sbyte T23Inuse
      {
         get { return (sbyte)GetField("T23_INUSE"); }
         set { SetField("T23_INUSE", value); }
      }

      public double T23Rate
      {
         get { return (double)GetField("T23_RATE"); }
         set { SetField("T23_RATE", value); }
      }

      /// <summary>
      /// On deserialization this setter runs only if a T23Related element is present. An absent
      /// element means no SetField call for T23_RELATED from that document.
      /// </summary>
      public sbyte T23Related
      {
         get { return (sbyte)GetField("T23_RELATED"); }
         set { SetField("T23_RELATED", value); }
      }

      /// <summary>
      /// The key T24_DESCRIPTION is written twice, once in the getter and once in the setter, and
      /// both literals have to change together.
      /// </summary>
      public string T24Description
      {
         get { return (string)GetField("T24_DESCRIPTION"); }
         set { SetField("T24_DESCRIPTION", value); }
      }

      public sbyte T24Europurchase
      {
         get { return (sbyte)GetField("T24_EUROPURCHASE"); }
         set { SetField("T24_EUROPURCHASE", value); }
      }

      public sbyte T24Eurosale
      {
         get { return (sbyte)GetField("T24_EUROSALE"); }
         set { SetField("T24_EUROSALE", value); }
      }

      public sbyte T24Inuse
      {
         get { return (sbyte)GetField("T24_INUSE"); }
         set { SetField("T24_INUSE", value); }
      }

      public double T24Rate
      {
         get { return (double)GetField("T24_RATE"); }
         set { SetField("T24_RATE", value); }
      }

      public sbyte T24Related
      {
         get { return (sbyte)GetField("T24_RELATED"); }
         set { SetField("T24_RELATED", value); }
      }

      public string T25Description
      {
         get { return (string)GetField("T25_DESCRIPTION"); }
         set { SetField("T25_DESCRIPTION", value); }
      }

      /// <summary>
      /// Assigning an int constant such as 1 compiles because it lies in sbyte's range. An int
      /// variable needs an explicit (sbyte) cast, and a constant like 200 is rejected by the
      /// compiler.
      /// </summary>
      public sbyte T25Europurchase
      {
         get { return (sbyte)GetField("T25_EUROPURCHASE"); }
         set { SetField("T25_EUROPURCHASE", value); }
      }

      public sbyte T25Eurosale
      {
         get { return (sbyte)GetField("T25_EUROSALE"); }
         set { SetField("T25_EUROSALE", value); }
      }

      public sbyte T25Inuse
      {
         get { return (sbyte)GetField("T25_INUSE"); }
         set { SetField("T25_INUSE", value); }
      }

      public double T25Rate
      {
         get { return (double)GetField("T25_RATE"); }
         set { SetField("T25_RATE", value); }
      }

      public sbyte T25Related
      {
         get { return (sbyte)GetField("T25_RELATED"); }
         set { SetField("T25_RELATED", value); }
      }

      public string T26Description
      {
         get { return (string)GetField("T26_DESCRIPTION"); }
         set { SetField("T26_DESCRIPTION", value); }
      }

      public sbyte T26Europurchase
      {
         get { return (sbyte)GetField("T26_EUROPURCHASE"); }
         set { SetField("T26_EUROPURCHASE", value); }
      }

      /// <summary>
      /// SetTaxRateEurosale(26, v) builds "T26Eurosale". This is the setter whose name matches, and
      /// it stores under T26_EUROSALE.
      /// </summary>
      public sbyte T26Eurosale
      {
         get { return (sbyte)GetField("T26_EUROSALE"); }
         set { SetField("T26_EUROSALE", value); }
      }

      public sbyte T26Inuse
      {
         get { return (sbyte)GetField("T26_INUSE"); }
         set { SetField("T26_INUSE", value); }
      }

      public double T26Rate
      {
         get { return (double)GetField("T26_RATE"); }
         set { SetField("T26_RATE", value); }
      }

      public sbyte T26Related
      {
         get { return (sbyte)GetField("T26_RELATED"); }
         set { SetField("T26_RELATED", value); }
      }

      public string T27Description
      {
         get { return (string)GetField("T27_DESCRIPTION"); }
         set { SetField("T27_DESCRIPTION", value); }
      }

      public sbyte T27Europurchase
      {
         get { return (sbyte)GetField("T27_EUROPURCHASE"); }
         set { SetField("T27_EUROPURCHASE", value); }
      }

      public sbyte T27Eurosale
      {
         get { return (sbyte)GetField("T27_EUROSALE"); }
         set { SetField("T27_EUROSALE", value); }
      }

      /// <summary>
      /// The getter returns whatever sbyte the field holds. This class does not limit it to 0 and
      /// 1, so any value from -128 to 127 passes through.
      /// </summary>
      public sbyte T27Inuse
      {
         get { return (sbyte)GetField("T27_INUSE"); }
         set { SetField("T27_INUSE", value); }
      }

      public double T27Rate
      {
         get { return (double)GetField("T27_RATE"); }
         set { SetField("T27_RATE", value); }
      }

      public sbyte T27Related
      {
         get { return (sbyte)GetField("T27_RELATED"); }
         set { SetField("T27_RELATED", value); }
      }

      public string T28Description
      {
         get { return (string)GetField("T28_DESCRIPTION"); }
         set { SetField("T28_DESCRIPTION", value); }
      }

      public sbyte T28Europurchase
      {
         get { return (sbyte)GetField("T28_EUROPURCHASE"); }
         set { SetField("T28_EUROPURCHASE", value); }
      }

      public sbyte T28Eurosale
      {
         get { return (sbyte)GetField("T28_EUROSALE"); }
         set { SetField("T28_EUROSALE", value); }
      }

      public sbyte T28Inuse
      {
         get { return (sbyte)GetField("T28_INUSE"); }
         set { SetField("T28_INUSE", value); }
      }

      /// <summary>
      /// XmlSerializer writes doubles without culture formatting, so 17.5 appears as 17.5 in the
      /// T28Rate element even where the culture uses a decimal comma.
      /// </summary>
      public double T28Rate
      {
         get { return (double)GetField("T28_RATE"); }
         set { SetField("T28_RATE", value); }
      }

      public sbyte T28Related
      {
         get { return (sbyte)GetField("T28_RELATED"); }
         set { SetField("T28_RELATED", value); }
      }

      public string T29Description
      {
         get { return (string)GetField("T29_DESCRIPTION"); }
         set { SetField("T29_DESCRIPTION", value); }
      }

      public sbyte T29Europurchase
      {
         get { return (sbyte)GetField("T29_EUROPURCHASE"); }
         set { SetField("T29_EUROPURCHASE", value); }
      }

      public sbyte T29Eurosale
      {
         get { return (sbyte)GetField("T29_EUROSALE"); }
         set { SetField("T29_EUROSALE", value); }
      }

      public sbyte T29Inuse
      {
         get { return (sbyte)GetField("T29_INUSE"); }
         set { SetField("T29_INUSE", value); }
      }

      public double T29Rate
      {
         get { return (double)GetField("T29_RATE"); }
         set { SetField("T29_RATE", value); }
      }

      /// <summary>
      /// Last slot of the twenties block. T2 follows it in the file, then T30.
      /// </summary>
      public sbyte T29Related
      {
         get { return (sbyte)GetField("T29_RELATED"); }
         set { SetField("T29_RELATED", value); }
      }

      /// <summary>
      /// GetTaxRateDescription(2) builds "T2Description" and index 20 builds "T20Description". The
      /// extra digit alone separates the two names, so they cannot be confused.
      /// </summary>
      public string T2Description
      {
         get { return (string)GetField("T2_DESCRIPTION"); }
         set { SetField("T2_DESCRIPTION", value); }
      }

      public sbyte T2Europurchase
      {
         get { return (sbyte)GetField("T2_EUROPURCHASE"); }
         set { SetField("T2_EUROPURCHASE", value); }
      }

      public sbyte T2Eurosale
      {
         get { return (sbyte)GetField("T2_EUROSALE"); }
         set { SetField("T2_EUROSALE", value); }
      }

      public sbyte T2Inuse
      {
         get { return (sbyte)GetField("T2_INUSE"); }
         set { SetField("T2_INUSE", value); }
      }

      public double T2Rate
      {
         get { return (double)GetField("T2_RATE"); }
         set { SetField("T2_RATE", value); }
      }

      public sbyte T2Related
      {
         get { return (sbyte)GetField("T2_RELATED"); }
         set { SetField("T2_RELATED", value); }
      }

      public string T30Description
      {
         get { return (string)GetField("T30_DESCRIPTION"); }
         set { SetField("T30_DESCRIPTION", value); }
      }

      /// <summary>
      /// The getter and setter here are the only code in the class that names the key
      /// T30_EUROPURCHASE.
      /// </summary>
      public sbyte T30Europurchase
      {
         get { return (sbyte)GetField("T30_EUROPURCHASE"); }
         set { SetField("T30_EUROPURCHASE", value); }
      }

      public sbyte T30Eurosale
      {
         get { return (sbyte)GetField("T30_EUROSALE"); }
         set { SetField("T30_EUROSALE", value); }
      }

      public sbyte T30Inuse
      {
         get { return (sbyte)GetField("T30_INUSE"); }
         set { SetField("T30_INUSE", value); }
      }

      public double T30Rate
      {
         get { return (double)GetField("T30_RATE"); }
         set { SetField("T30_RATE", value); }
      }

      public sbyte T30Related
      {
         get { return (sbyte)GetField("T30_RELATED"); }
         set { SetField("T30_RELATED", value); }
      }

      public string T31Description
      {
         get { return (string)GetField("T31_DESCRIPTION"); }
         set { SetField("T31_DESCRIPTION", value); }
      }

      public sbyte T31Europurchase
      {
         get { return (sbyte)GetField("T31_EUROPURCHASE"); }
         set { SetField("T31_EUROPURCHASE", value); }
      }

      /// <summary>
      /// XmlSerializer calls this getter during serialization. A value under T31_EUROSALE that
      /// cannot convert makes the whole serialization fail rather than skipping this element.
      /// </summary>
      public sbyte T31Eurosale
      {
         get { return (sbyte)GetField("T31_EUROSALE"); }
         set { SetField("T31_EUROSALE", value); }
      }

      public sbyte T31Inuse
      {
         get { return (sbyte)GetField("T31_INUSE"); }
         set { SetField("T31_INUSE", value); }
      }

      public double T31Rate
      {
         get { return (double)GetField("T31_RATE"); }
         set { SetField("T31_RATE", value); }
      }

      public sbyte T31Related
      {
         get { return (sbyte)GetField("T31_RELATED"); }
         set { SetField("T31_RELATED", value); }
      }

      public string T32Description
      {
         get { return (string)GetField("T32_DESCRIPTION"); }
         set { SetField("T32_DESCRIPTION", value); }
      }

      public sbyte T32Europurchase
      {
         get { return (sbyte)GetField("T32_EUROPURCHASE"); }
         set { SetField("T32_EUROPURCHASE", value); }
      }

      public sbyte T32Eurosale
      {
         get { return (sbyte)GetField("T32_EUROSALE"); }
         set { SetField("T32_EUROSALE", value); }
      }

      /// <summary>
      /// GetTaxRateInUse(32) and SetTaxRateInUse(32, v) both build "T32Inuse", so reads and writes
      /// through the helpers use this one property name.
      /// </summary>
      public sbyte T32Inuse
      {
         get { return (sbyte)GetField("T32_INUSE"); }
         set { SetField("T32_INUSE", value); }
      }

      public double T32Rate
      {
         get { return (double)GetField("T32_RATE"); }
         set { SetField("T32_RATE", value); }
      }

      public sbyte T32Related
      {
         get { return (sbyte)GetField("T32_RELATED"); }
         set { SetField("T32_RELATED", value); }
      }

      public string T33Description
      {
         get { return (string)GetField("T33_DESCRIPTION"); }
         set { SetField("T33_DESCRIPTION", value); }
      }

      public sbyte T33Europurchase
      {
         get { return (sbyte)GetField("T33_EUROPURCHASE"); }
         set { SetField("T33_EUROPURCHASE", value); }
      }

      public sbyte T33Eurosale
      {
         get { return (sbyte)GetField("T33_EUROSALE"); }
         set { SetField("T33_EUROSALE", value); }
      }

      public sbyte T33Inuse
      {
         get { return (sbyte)GetField("T33_INUSE"); }
         set { SetField("T33_INUSE", value); }
      }

      /// <summary>
      /// No rounding happens in this class: a value like 17.499999 reaches SetField under T33_RATE
      /// exactly as passed.
      /// </summary>
      public double T33Rate
      {
         get { return (double)GetField("T33_RATE"); }
         set { SetField("T33_RATE", value); }
      }

      public sbyte T33Related
      {
         get { return (sbyte)GetField("T33_RELATED"); }
         set { SetField("T33_RELATED", value); }
      }

      public string T34Description
      {
         get { return (string)GetField("T34_DESCRIPTION"); }
         set { SetField("T34_DESCRIPTION", value); }
      }

      public sbyte T34Europurchase
      {
         get { return (sbyte)GetField("T34_EUROPURCHASE"); }
         set { SetField("T34_EUROPURCHASE", value); }
      }

      public sbyte T34Eurosale
      {
         get { return (sbyte)GetField("T34_EUROSALE"); }
         set { SetField("T34_EUROSALE", value); }
      }

      public sbyte T34Inuse
      {
         get { return (sbyte)GetField("T34_INUSE"); }
         set { SetField("T34_INUSE", value); }
      }

      public double T34Rate
      {
         get { return (double)GetField("T34_RATE"); }
         set { SetField("T34_RATE", value); }
      }

      /// <summary>
      /// GetTaxRateRelated(34) builds "T34Related", which is this property's name, so the helper
      /// and a direct read both refer to slot 34.
      /// </summary>
      public sbyte T34Related
      {
         get { return (sbyte)GetField("T34_RELATED"); }
         set { SetField("T34_RELATED", value); }
      }

      /// <summary>
      /// By default XmlSerializer ignores unknown elements in the input. A misspelt T35Descripton
      /// element leaves this setter uncalled without raising any error.
      /// </summary>
      public string T35Description
      {
         get { return (string)GetField("T35_DESCRIPTION"); }
         set { SetField("T35_DESCRIPTION", value); }
      }

      public sbyte T35Europurchase
      {
         get { return (sbyte)GetField("T35_EUROPURCHASE"); }
         set { SetField("T35_EUROPURCHASE", value); }
      }

      public sbyte T35Eurosale
      {
         get { return (sbyte)GetField("T35_EUROSALE"); }
         set { SetField("T35_EUROSALE", value); }
      }

      public sbyte T35Inuse
      {
         get { return (sbyte)GetField("T35_INUSE"); }
         set { SetField("T35_INUSE", value); }
      }

      public double T35Rate
      {
         get { return (double)GetField("T35_RATE"); }
         set { SetField("T35_RATE", value); }
      }

      public sbyte T35Related
      {
         get { return (sbyte)GetField("T35_RELATED"); }
         set { SetField("T35_RELATED", value); }
      }

      public string T36Description
      {
         get { return (string)GetField("T36_DESCRIPTION"); }
         set { SetField("T36_DESCRIPTION", value); }
      }

      /// <summary>
      /// The underscore after the number keeps the keys of slot 36 apart from those of slot 3: T36_
      /// and T3_ are different prefixes.
      /// </summary>
      public sbyte T36Europurchase
      {
         get { return (sbyte)GetField("T36_EUROPURCHASE"); }
         set { SetField("T36_EUROPURCHASE", value); }
      }

      public sbyte T36Eurosale
      {
         get { return (sbyte)GetField("T36_EUROSALE"); }
         set { SetField("T36_EUROSALE", value); }
      }

      public sbyte T36Inuse
      {
         get { return (sbyte)GetField("T36_INUSE"); }
         set { SetField("T36_INUSE", value); }
      }

      public double T36Rate
      {
         get { return (double)GetField("T36_RATE"); }
         set { SetField("T36_RATE", value); }
      }

      public sbyte T36Related
      {
         get { return (sbyte)GetField("T36_RELATED"); }
         set { SetField("T36_RELATED", value); }
      }

      public string T37Description
      {
         get { return (string)GetField("T37_DESCRIPTION"); }
         set { SetField("T37_DESCRIPTION", value); }
      }

      public sbyte T37Europurchase
      {
         get { return (sbyte)GetField("T37_EUROPURCHASE"); }
         set { SetField("T37_EUROPURCHASE", value); }
      }

      /// <summary>
      /// GetTaxRateEurosale(37) builds "T37Eurosale". The helper returns sbyte, the same type as
      /// this getter.
      /// </summary>
      public sbyte T37Eurosale
      {
         get { return (sbyte)GetField("T37_EUROSALE"); }
         set { SetField("T37_EUROSALE", value); }
      }

      public sbyte T37Inuse
      {
         get { return (sbyte)GetField("T37_INUSE"); }
         set { SetField("T37_INUSE", value); }
      }

      public double T37Rate
      {
         get { return (double)GetField("T37_RATE"); }
         set { SetField("T37_RATE", value); }
      }

      public sbyte T37Related
      {
         get { return (sbyte)GetField("T37_RELATED"); }
         set { SetField("T37_RELATED", value); }
      }

      public string T38Description
      {
         get { return (string)GetField("T38_DESCRIPTION"); }
         set { SetField("T38_DESCRIPTION", value); }
      }

      public sbyte T38Europurchase
      {
         get { return (sbyte)GetField("T38_EUROPURCHASE"); }
         set { SetField("T38_EUROPURCHASE", value); }
      }

      public sbyte T38Eurosale
      {
         get { return (sbyte)GetField("T38_EUROSALE"); }
         set { SetField("T38_EUROSALE", value); }
      }

      /// <summary>
      /// XmlSerializer maps sbyte to the schema type xs:byte, so the T38Inuse element holds a
      /// signed value from -128 to 127.
      /// </summary>
      public sbyte T38Inuse
      {
         get { return (sbyte)GetField("T38_INUSE"); }
         set { SetField("T38_INUSE", value); }
      }

      public double T38Rate
      {
         get { return (double)GetField("T38_RATE"); }
         set { SetField("T38_RATE", value); }
      }

      public sbyte T38Related
      {
         get { return (sbyte)GetField("T38_RELATED"); }
         set { SetField("T38_RELATED", value); }
      }

      public string T39Description
      {
         get { return (string)GetField("T39_DESCRIPTION"); }
         set { SetField("T39_DESCRIPTION", value); }
      }

      public sbyte T39Europurchase
      {
         get { return (sbyte)GetField("T39_EUROPURCHASE"); }
         set { SetField("T39_EUROPURCHASE", value); }
      }

      public sbyte T39Eurosale
      {
         get { return (sbyte)GetField("T39_EUROSALE"); }
         set { SetField("T39_EUROSALE", value); }
      }

      public sbyte T39Inuse
      {
         get { return (sbyte)GetField("T39_INUSE"); }
         set { SetField("T39_INUSE", value); }
      }

      /// <summary>
      /// T39 closes the thirties block; the next declaration is slot 3, then T40.
      /// </summary>
      public double T39Rate
      {
         get { return (double)GetField("T39_RATE"); }
         set { SetField("T39_RATE", value); }
      }

      public sbyte T39Related
      {
         get { return (sbyte)GetField("T39_RELATED"); }
         set { SetField("T39_RELATED", value); }
      }

      /// <summary>
      /// Slot 3 comes after T39 in the file. SetTaxRateDescription(3, s) builds "T3Description",
      /// the name of this property.
      /// </summary>
      public string T3Description
      {
         get { return (string)GetField("T3_DESCRIPTION"); }
         set { SetField("T3_DESCRIPTION", value); }
      }

      public sbyte T3Europurchase
      {
         get { return (sbyte)GetField("T3_EUROPURCHASE"); }
         set { SetField("T3_EUROPURCHASE", value); }
      }

      public sbyte T3Eurosale
      {
         get { return (sbyte)GetField("T3_EUROSALE"); }
         set { SetField("T3_EUROSALE", value); }
      }

      public sbyte T3Inuse
      {
         get { return (sbyte)GetField("T3_INUSE"); }
         set { SetField("T3_INUSE", value); }
      }

      public double T3Rate
      {
         get { return (double)GetField("T3_RATE"); }
         set { SetField("T3_RATE", value); }
      }

      public sbyte T3Related
      {
         get { return (sbyte)GetField("T3_RELATED"); }
         set { SetField("T3_RELATED", value); }
      }

      public string T40Description
      {
         get { return (string)GetField("T40_DESCRIPTION"); }
         set { SetField("T40_DESCRIPTION", value); }
      }

      /// <summary>
      /// The setter takes the sbyte as given. Index 40 with SetTaxRateEuropurchase builds
      /// "T40Europurchase", the name of this same property.
      /// </summary>
      public sbyte T40Europurchase
      {
         get { return (sbyte)GetField("T40_EUROPURCHASE"); }
         set { SetField("T40_EUROPURCHASE", value); }
      }

      public sbyte T40Eurosale
      {
         get { return (sbyte)GetField("T40_EUROSALE"); }
         set { SetField("T40_EUROSALE", value); }
      }

      public sbyte T40Inuse
      {
         get { return (sbyte)GetField("T40_INUSE"); }
         set { SetField("T40_INUSE", value); }
      }

      public double T40Rate
      {
         get { return (double)GetField("T40_RATE"); }
         set { SetField("T40_RATE", value); }
      }

      public sbyte T40Related
      {
         get { return (sbyte)GetField("T40_RELATED"); }
         set { SetField("T40_RELATED", value); }
      }

      public string T41Description
      {
         get { return (string)GetField("T41_DESCRIPTION"); }
         set { SetField("T41_DESCRIPTION", value); }
      }

      public sbyte T41Europurchase
      {
         get { return (sbyte)GetField("T41_EUROPURCHASE"); }
         set { SetField("T41_EUROPURCHASE", value); }
      }

      /// <summary>
      /// A null from GetField under T41_EUROSALE makes this cast throw, because sbyte has no null.
      /// The caller sees an exception, not a zero.
      /// </summary>
      public sbyte T41Eurosale
      {
         get { return (sbyte)GetField("T41_EUROSALE"); }
         set { SetField("T41_EUROSALE", value); }
      }

      public sbyte T41Inuse
      {
         get { return (sbyte)GetField("T41_INUSE"); }
         set { SetField("T41_INUSE", value); }
      }

      public double T41Rate
      {
         get { return (double)GetField("T41_RATE"); }
         set { SetField("T41_RATE", value); }
      }

      public sbyte T41Related
      {
         get { return (sbyte)GetField("T41_RELATED"); }
         set { SetField("T41_RELATED", value); }
      }

      public string T42Description
      {
         get { return (string)GetField("T42_DESCRIPTION"); }
         set { SetField("T42_DESCRIPTION", value); }
      }

      public sbyte T42Europurchase
      {
         get { return (sbyte)GetField("T42_EUROPURCHASE"); }
         set { SetField("T42_EUROPURCHASE", value); }
      }

      public sbyte T42Eurosale
      {
         get { return (sbyte)GetField("T42_EUROSALE"); }
         set { SetField("T42_EUROSALE", value); }
      }

      /// <summary>
      /// Example: SetTaxRateInUse(42, 1) builds "T42Inuse" and passes 1. Assigning T42Inuse = 1
      /// directly gives SetField the key T42_INUSE and the same 1.
      /// </summary>
      public sbyte T42Inuse
      {
         get { return (sbyte)GetField("T42_INUSE"); }
         set { SetField("T42_INUSE", value); }
      }

      public double T42Rate
      {
         get { return (double)GetField("T42_RATE"); }
         set { SetField("T42_RATE", value); }
      }

      public sbyte T42Related
      {
         get { return (sbyte)GetField("T42_RELATED"); }
         set { SetField("T42_RELATED", value); }
      }

      public string T43Description
      {
         get { return (string)GetField("T43_DESCRIPTION"); }
         set { SetField("T43_DESCRIPTION", value); }
      }

      public sbyte T43Europurchase
      {
         get { return (sbyte)GetField("T43_EUROPURCHASE"); }
         set { SetField("T43_EUROPURCHASE", value); }
      }

      public sbyte T43Eurosale
      {
         get { return (sbyte)GetField("T43_EUROSALE"); }
         set { SetField("T43_EUROSALE", value); }
      }

      public sbyte T43Inuse
      {
         get { return (sbyte)GetField("T43_INUSE"); }
         set { SetField("T43_INUSE", value); }
      }

      /// <summary>
      /// GetTaxRate(43) builds "T43Rate". The XML element for this property has the same name.
      /// </summary>
      public double T43Rate
      {
         get { return (double)GetField("T43_RATE"); }
         set { SetField("T43_RATE", value); }
      }

      public sbyte T43Related
      {
         get { return (sbyte)GetField("T43_RELATED"); }
         set { SetField("T43_RELATED", value); }
      }

      public string T44Description
      {
         get { return (string)GetField("T44_DESCRIPTION"); }
         set { SetField("T44_DESCRIPTION", value); }
      }

      public sbyte T44Europurchase
      {
         get { return (sbyte)GetField("T44_EUROPURCHASE"); }
         set { SetField("T44_EUROPURCHASE", value); }
      }

      public sbyte T44Eurosale
      {
         get { return (sbyte)GetField("T44_EUROSALE"); }
         set { SetField("T44_EUROSALE", value); }
      }

      public sbyte T44Inuse
      {
         get { return (sbyte)GetField("T44_INUSE"); }
         set { SetField("T44_INUSE", value); }
      }

      public double T44Rate
      {
         get { return (double)GetField("T44_RATE"); }
         set { SetField("T44_RATE", value); }
      }

      /// <summary>
      /// This is the Related member of slot 44, with key T44_RELATED. Its getter and setter follow
      /// the same two-line pattern as every other slot member.
      /// </summary>
      public sbyte T44Related
      {
         get { return (sbyte)GetField("T44_RELATED"); }
         set { SetField("T44_RELATED", value); }
      }

      /// <summary>
      /// Strings pass through with no length or content check. Whatever the caller assigns goes to
      /// SetField under T45_DESCRIPTION.
      /// </summary>
      public string T45Description
      {
         get { return (string)GetField("T45_DESCRIPTION"); }
         set { SetField("T45_DESCRIPTION", value); }
      }

      public sbyte T45Europurchase
      {
         get { return (sbyte)GetField("T45_EUROPURCHASE"); }
         set { SetField("T45_EUROPURCHASE", value); }
      }

      public sbyte T45Eurosale
      {
         get { return (sbyte)GetField("T45_EUROSALE"); }
         set { SetField("T45_EUROSALE", value); }
      }

      public sbyte T45Inuse
      {
         get { return (sbyte)GetField("T45_INUSE"); }
         set { SetField("T45_INUSE", value); }
      }

      public double T45Rate
      {
         get { return (double)GetField("T45_RATE"); }
         set { SetField("T45_RATE", value); }
      }

      public sbyte T45Related
      {
         get { return (sbyte)GetField("T45_RELATED"); }
         set { SetField("T45_RELATED", value); }
      }

      public string T46Description
      {
         get { return (string)GetField("T46_DESCRIPTION"); }
         set { SetField("T46_DESCRIPTION", value); }
      }

      /// <summary>
      /// When deserializing, XmlSerializer calls the setters in the order the elements appear in
      /// the input, not in declaration order. So this setter runs whenever the T46Europurchase
      /// element is read.
      /// </summary>
      public sbyte T46Europurchase
      {
         get { return (sbyte)GetField("T46_EUROPURCHASE"); }
         set { SetField("T46_EUROPURCHASE", value); }
      }

      public sbyte T46Eurosale
      {
         get { return (sbyte)GetField("T46_EUROSALE"); }
         set { SetField("T46_EUROSALE", value); }
      }

      public sbyte T46Inuse
      {
         get { return (sbyte)GetField("T46_INUSE"); }
         set { SetField("T46_INUSE", value); }
      }

      public double T46Rate
      {
         get { return (double)GetField("T46_RATE"); }
         set { SetField("T46_RATE", value); }
      }

      public sbyte T46Related
      {
         get { return (sbyte)GetField("T46_RELATED"); }
         set { SetField("T46_RELATED", value); }
      }

      public string T47Description
      {
         get { return (string)GetField("T47_DESCRIPTION"); }
         set { SetField("T47_DESCRIPTION", value); }
      }

      public sbyte T47Europurchase
      {
         get { return (sbyte)GetField("T47_EUROPURCHASE"); }
         set { SetField("T47_EUROPURCHASE", value); }
      }

      /// <summary>
      /// Index 47 with the Eurosale helpers builds "T47Eurosale". Index 470 builds "T470Eurosale",
      /// which has no property here.
      /// </summary>
      public sbyte T47Eurosale
      {
         get { return (sbyte)GetField("T47_EUROSALE"); }
         set { SetField("T47_EUROSALE", value); }
      }

      public sbyte T47Inuse
      {
         get { return (sbyte)GetField("T47_INUSE"); }
         set { SetField("T47_INUSE", value); }
      }

      public double T47Rate
      {
         get { return (double)GetField("T47_RATE"); }
         set { SetField("T47_RATE", value); }
      }

      public sbyte T47Related
      {
         get { return (sbyte)GetField("T47_RELATED"); }
         set { SetField("T47_RELATED", value); }
      }

      public string T48Description
      {
         get { return (string)GetField("T48_DESCRIPTION"); }
         set { SetField("T48_DESCRIPTION", value); }
      }

      public sbyte T48Europurchase
      {
         get { return (sbyte)GetField("T48_EUROPURCHASE"); }
         set { SetField("T48_EUROPURCHASE", value); }
      }

      public sbyte T48Eurosale
      {
         get { return (sbyte)GetField("T48_EUROSALE"); }
         set { SetField("T48_EUROSALE", value); }
      }

      /// <summary>
      /// Like the other Inuse flags this one is sbyte, not bool, so a caller testing it has to
      /// compare it with a number.
      /// </summary>
      public sbyte T48Inuse
      {
         get { return (sbyte)GetField("T48_INUSE"); }
         set { SetField("T48_INUSE", value); }
      }

      public double T48Rate
      {
         get { return (double)GetField("T48_RATE"); }
         set { SetField("T48_RATE", value); }
      }

      public sbyte T48Related
      {
         get { return (sbyte)GetField("T48_RELATED"); }
         set { SetField("T48_RELATED", value); }
      }

      public string T49Description
      {
         get { return (string)GetField("T49_DESCRIPTION"); }
         set { SetField("T49_DESCRIPTION", value); }
      }

      public sbyte T49Europurchase
      {
         get { return (sbyte)GetField("T49_EUROPURCHASE"); }
         set { SetField("T49_EUROPURCHASE", value); }
      }

      public sbyte T49Eurosale
      {
         get { return (sbyte)GetField("T49_EUROSALE"); }
         set { SetField("T49_EUROSALE", value); }
      }

      public sbyte T49Inuse
      {
         get { return (sbyte)GetField("T49_INUSE"); }
         set { SetField("T49_INUSE", value); }
      }

      /// <summary>
      /// Last of the forties; slot 4 follows, and then the fifties begin at T50.
      /// </summary>
      public double T49Rate
      {
         get { return (double)GetField("T49_RATE"); }
         set { SetField("T49_RATE", value); }
      }

      public sbyte T49Related
      {
         get { return (sbyte)GetField("T49_RELATED"); }
         set { SetField("T49_RELATED", value); }
      }

      /// <summary>
      /// GetTaxRateDescription(4) builds "T4Description". The string cast in this getter lets null
      /// through, so this property can return null.
      /// </summary>
      public string T4Description
      {
         get { return (string)GetField("T4_DESCRIPTION"); }
         set { SetField("T4_DESCRIPTION", value); }
      }

      public sbyte T4Europurchase
      {
         get { return (sbyte)GetField("T4_EUROPURCHASE"); }
         set { SetField("T4_EUROPURCHASE", value); }
      }

      public sbyte T4Eurosale
      {
         get { return (sbyte)GetField("T4_EUROSALE"); }
         set { SetField("T4_EUROSALE", value); }
      }

      public sbyte T4Inuse
      {
         get { return (sbyte)GetField("T4_INUSE"); }
         set { SetField("T4_INUSE", value); }
      }

      public double T4Rate
      {
         get { return (double)GetField("T4_RATE"); }
         set { SetField("T4_RATE", value); }
      }

      public sbyte T4Related
      {
         get { return (sbyte)GetField("T4_RELATED"); }
         set { SetField("T4_RELATED", value); }
      }

      public string T50Description
      {
         get { return (string)GetField("T50_DESCRIPTION"); }
         set { SetField("T50_DESCRIPTION", value); }
      }

      /// <summary>
      /// The number in the key T50_EUROPURCHASE is the same decimal text as in the property name,
      /// with no padding.
      /// </summary>
      public sbyte T50Europurchase
      {
         get { return (sbyte)GetField("T50_EUROPURCHASE"); }
         set { SetField("T50_EUROPURCHASE", value); }
      }

      public sbyte T50Eurosale
      {
         get { return (sbyte)GetField("T50_EUROSALE"); }
         set { SetField("T50_EUROSALE", value); }
      }

      public sbyte T50Inuse
      {
         get { return (sbyte)GetField("T50_INUSE"); }
         set { SetField("T50_INUSE", value); }
      }

      public double T50Rate
      {
         get { return (double)GetField("T50_RATE"); }
         set { SetField("T50_RATE", value); }
      }

      public sbyte T50Related
      {
         get { return (sbyte)GetField("T50_RELATED"); }
         set { SetField("T50_RELATED", value); }
      }

      public string T51Description
      {
         get { return (string)GetField("T51_DESCRIPTION"); }
         set { SetField("T51_DESCRIPTION", value); }
      }

      public sbyte T51Europurchase
      {
         get { return (sbyte)GetField("T51_EUROPURCHASE"); }
         set { SetField("T51_EUROPURCHASE", value); }
      }

      /// <summary>
      /// SetTaxRateEurosale(51, -1) compiles because -1 is within sbyte's range. It builds
      /// "T51Eurosale" and passes -1 unchanged.
      /// </summary>
      public sbyte T51Eurosale
      {
         get { return (sbyte)GetField("T51_EUROSALE"); }
         set { SetField("T51_EUROSALE", value); }
      }

      public sbyte T51Inuse
      {
         get { return (sbyte)GetField("T51_INUSE"); }
         set { SetField("T51_INUSE", value); }
      }

      public double T51Rate
      {
         get { return (double)GetField("T51_RATE"); }
         set { SetField("T51_RATE", value); }
      }

      public sbyte T51Related
      {
         get { return (sbyte)GetField("T51_RELATED"); }
         set { SetField("T51_RELATED", value); }
      }

      public string T52Description
      {
         get { return (string)GetField("T52_DESCRIPTION"); }
         set { SetField("T52_DESCRIPTION", value); }
      }

      public sbyte T52Europurchase
      {
         get { return (sbyte)GetField("T52_EUROPURCHASE"); }
         set { SetField("T52_EUROPURCHASE", value); }
      }

      public sbyte T52Eurosale
      {
         get { return (sbyte)GetField("T52_EUROSALE"); }
         set { SetField("T52_EUROSALE", value); }
      }

      /// <summary>
      /// The sbyte cast in this getter is the only conversion between the field value and the
      /// caller. No default is substituted if the conversion fails.
      /// </summary>
      public sbyte T52Inuse
      {
         get { return (sbyte)GetField("T52_INUSE"); }
         set { SetField("T52_INUSE", value); }
      }

      public double T52Rate
      {
         get { return (double)GetField("T52_RATE"); }
         set { SetField("T52_RATE", value); }
      }

      public sbyte T52Related
      {
         get { return (sbyte)GetField("T52_RELATED"); }
         set { SetField("T52_RELATED", value); }
      }

      public string T53Description
      {
         get { return (string)GetField("T53_DESCRIPTION"); }
         set { SetField("T53_DESCRIPTION", value); }
      }

      public sbyte T53Europurchase
      {
         get { return (sbyte)GetField("T53_EUROPURCHASE"); }
         set { SetField("T53_EUROPURCHASE", value); }
      }

      public sbyte T53Eurosale
      {
         get { return (sbyte)GetField("T53_EUROSALE"); }
         set { SetField("T53_EUROSALE", value); }
      }

      public sbyte T53Inuse
      {
         get { return (sbyte)GetField("T53_INUSE"); }
         set { SetField("T53_INUSE", value); }
      }

      /// <summary>
      /// Example: GetTaxRate(53) formats 53 into "T53Rate", while this property stores under
      /// "T53_RATE". The number appears in both the name and the key.
      /// </summary>
      public double T53Rate
      {
         get { return (double)GetField("T53_RATE"); }
         set { SetField("T53_RATE", value); }
      }

      public sbyte T53Related
      {
         get { return (sbyte)GetField("T53_RELATED"); }
         set { SetField("T53_RELATED", value); }
      }

      public string T54Description
      {
         get { return (string)GetField("T54_DESCRIPTION"); }
         set { SetField("T54_DESCRIPTION", value); }
      }

      public sbyte T54Europurchase
      {
         get { return (sbyte)GetField("T54_EUROPURCHASE"); }
         set { SetField("T54_EUROPURCHASE", value); }
      }

      public sbyte T54Eurosale
      {
         get { return (sbyte)GetField("T54_EUROSALE"); }
         set { SetField("T54_EUROSALE", value); }
      }

      public sbyte T54Inuse
      {
         get { return (sbyte)GetField("T54_INUSE"); }
         set { SetField("T54_INUSE", value); }
      }

      public double T54Rate
      {
         get { return (double)GetField("T54_RATE"); }
         set { SetField("T54_RATE", value); }
      }

      /// <summary>
      /// If the T54Related element is absent during deserialization, this setter is never called,
      /// so that document passes nothing to SetField for T54_RELATED.
      /// </summary>
      public sbyte T54Related
      {
         get { return (sbyte)GetField("T54_RELATED"); }
         set { SetField("T54_RELATED", value); }
      }

      /// <summary>
      /// The T55Description element carries the string as text. XmlSerializer escapes characters
      /// such as &lt; and &amp; when writing and restores them when reading.
      /// </summary>
      public string T55Description
      {
         get { return (string)GetField("T55_DESCRIPTION"); }
         set { SetField("T55_DESCRIPTION", value); }
      }

      public sbyte T55Europurchase
      {
         get { return (sbyte)GetField("T55_EUROPURCHASE"); }
         set { SetField("T55_EUROPURCHASE", value); }
      }

      public sbyte T55Eurosale
      {
         get { return (sbyte)GetField("T55_EUROSALE"); }
         set { SetField("T55_EUROSALE", value); }
      }

      public sbyte T55Inuse
      {
         get { return (sbyte)GetField("T55_INUSE"); }
         set { SetField("T55_INUSE", value); }
      }

      public double T55Rate
      {
         get { return (double)GetField("T55_RATE"); }
         set { SetField("T55_RATE", value); }
      }

      public sbyte T55Related
      {
         get { return (sbyte)GetField("T55_RELATED"); }
         set { SetField("T55_RELATED", value); }
      }

      public string T56Description
      {
         get { return (string)GetField("T56_DESCRIPTION"); }
         set { SetField("T56_DESCRIPTION", value); }
      }

      /// <summary>
      /// GetTaxRateEuropurchase(56) builds "T56Europurchase" and passes it to GetProperty with this
      /// instance. The helper's sbyte return type matches this getter.
      /// </summary>
      public sbyte T56Europurchase
      {
         get { return (sbyte)GetField("T56_EUROPURCHASE"); }
         set { SetField("T56_EUROPURCHASE", value); }
      }

      public sbyte T56Eurosale
      {
         get { return (sbyte)GetField("T56_EUROSALE"); }
         set { SetField("T56_EUROSALE", value); }
      }

      public sbyte T56Inuse
      {
         get { return (sbyte)GetField("T56_INUSE"); }
         set { SetField("T56_INUSE", value); }
      }

      public double T56Rate
      {
         get { return (double)GetField("T56_RATE"); }
         set { SetField("T56_RATE", value); }
      }

      public sbyte T56Related
      {
         get { return (sbyte)GetField("T56_RELATED"); }
         set { SetField("T56_RELATED", value); }
      }

      public string T57Description
      {
         get { return (string)GetField("T57_DESCRIPTION"); }
         set { SetField("T57_DESCRIPTION", value); }
      }

      public sbyte T57Europurchase
      {
         get { return (sbyte)GetField("T57_EUROPURCHASE"); }
         set { SetField("T57_EUROPURCHASE", value); }
      }

      /// <summary>
      /// The key T57_EUROSALE is written in the getter and again in the setter. Changing one
      /// literal without the other would make reads and writes use different keys.
      /// </summary>
      public sbyte T57Eurosale
      {
         get { return (sbyte)GetField("T57_EUROSALE"); }
         set { SetField("T57_EUROSALE", value); }
      }

      public sbyte T57Inuse
      {
         get { return (sbyte)GetField("T57_INUSE"); }
         set { SetField("T57_INUSE", value); }
      }

      public double T57Rate
      {
         get { return (double)GetField("T57_RATE"); }
         set { SetField("T57_RATE", value); }
      }

      public sbyte T57Related
      {
         get { return (sbyte)GetField("T57_RELATED"); }
         set { SetField("T57_RELATED", value); }
      }

      public string T58Description
      {
         get { return (string)GetField("T58_DESCRIPTION"); }
         set { SetField("T58_DESCRIPTION", value); }
      }

      public sbyte T58Europurchase
      {
         get { return (sbyte)GetField("T58_EUROPURCHASE"); }
         set { SetField("T58_EUROPURCHASE", value); }
      }

      public sbyte T58Eurosale
      {
         get { return (sbyte)GetField("T58_EUROSALE"); }
         set { SetField("T58_EUROSALE", value); }
      }

      /// <summary>
      /// C# promotes sbyte arithmetic to int, so a caller computing a new flag value must cast it
      /// back to sbyte before assigning it here.
      /// </summary>
      public sbyte T58Inuse
      {
         get { return (sbyte)GetField("T58_INUSE"); }
         set { SetField("T58_INUSE", value); }
      }

      public double T58Rate
      {
         get { return (double)GetField("T58_RATE"); }
         set { SetField("T58_RATE", value); }
      }

      public sbyte T58Related
      {
         get { return (sbyte)GetField("T58_RELATED"); }
         set { SetField("T58_RELATED", value); }
      }

      public string T59Description
      {
         get { return (string)GetField("T59_DESCRIPTION"); }
         set { SetField("T59_DESCRIPTION", value); }
      }

      public sbyte T59Europurchase
      {
         get { return (sbyte)GetField("T59_EUROPURCHASE"); }
         set { SetField("T59_EUROPURCHASE", value); }
      }

      public sbyte T59Eurosale
      {
         get { return (sbyte)GetField("T59_EUROSALE"); }
         set { SetField("T59_EUROSALE", value); }
      }

      public sbyte T59Inuse
      {
         get { return (sbyte)GetField("T59_INUSE"); }
         set { SetField("T59_INUSE", value); }
      }

      /// <summary>
      /// Closes the fifties block; slot 5 comes next in the file, and T60 follows it.
      /// </summary>
      public double T59Rate
      {
         get { return (double)GetField("T59_RATE"); }
         set { SetField("T59_RATE", value); }
      }

      public sbyte T59Related
      {
         get { return (sbyte)GetField("T59_RELATED"); }
         set { SetField("T59_RELATED", value); }
      }

      /// <summary>
      /// string.Format with index 5 builds "T5Description", not "T05Description". That is why slot
      /// 5 uses a single digit in both its name and its key T5_DESCRIPTION.
      /// </summary>
      public string T5Description
      {
         get { return (string)GetField("T5_DESCRIPTION"); }
         set { SetField("T5_DESCRIPTION", value); }
      }

      public sbyte T5Europurchase
      {
         get { return (sbyte)GetField("T5_EUROPURCHASE"); }
         set { SetField("T5_EUROPURCHASE", value); }
      }

      public sbyte T5Eurosale
      {
         get { return (sbyte)GetField("T5_EUROSALE"); }
         set { SetField("T5_EUROSALE", value); }
      }

      public sbyte T5Inuse
      {
         get { return (sbyte)GetField("T5_INUSE"); }
         set { SetField("T5_INUSE", value); }
      }

      public double T5Rate
      {
         get { return (double)GetField("T5_RATE"); }
         set { SetField("T5_RATE", value); }
      }

      public sbyte T5Related
      {
         get { return (sbyte)GetField("T5_RELATED"); }
         set { SetField("T5_RELATED", value); }
      }

      public string T60Description
      {
         get { return (string)GetField("T60_DESCRIPTION"); }
         set { SetField("T60_DESCRIPTION", value); }
      }

      /// <summary>
      /// The cast to sbyte runs on every read of T60Europurchase, so a value that cannot convert
      /// fails on every read, not just the first.
      /// </summary>
      public sbyte T60Europurchase
      {
         get { return (sbyte)GetField("T60_EUROPURCHASE"); }
         set { SetField("T60_EUROPURCHASE", value); }
      }

      public sbyte T60Eurosale
      {
         get { return (sbyte)GetField("T60_EUROSALE"); }
         set { SetField("T60_EUROSALE", value); }
      }

      public sbyte T60Inuse
      {
         get { return (sbyte)GetField("T60_INUSE"); }
         set { SetField("T60_INUSE", value); }
      }

      public double T60Rate
      {
         get { return (double)GetField("T60_RATE"); }
         set { SetField("T60_RATE", value); }
      }

      public sbyte T60Related
      {
         get { return (sbyte)GetField("T60_RELATED"); }
         set { SetField("T60_RELATED", value); }
      }

      public string T61Description
      {
         get { return (string)GetField("T61_DESCRIPTION"); }
         set { SetField("T61_DESCRIPTION", value); }
      }

      public sbyte T61Europurchase
      {
         get { return (sbyte)GetField("T61_EUROPURCHASE"); }
         set { SetField("T61_EUROPURCHASE", value); }
      }

      /// <summary>
      /// Index 61 with the Eurosale helpers builds "T61Eurosale". The XML element is also named
      /// T61Eurosale, so the helper's name and the element's name are the same.
      /// </summary>
      public sbyte T61Eurosale
      {
         get { return (sbyte)GetField("T61_EUROSALE"); }
         set { SetField("T61_EUROSALE", value); }
      }

      public sbyte T61Inuse
      {
         get { return (sbyte)GetField("T61_INUSE"); }
         set { SetField("T61_INUSE", value); }
      }

      public double T61Rate
      {
         get { return (double)GetField("T61_RATE"); }
         set { SetField("T61_RATE", value); }
      }

      public sbyte T61Related
      {
         get { return (sbyte)GetField("T61_RELATED"); }
         set { SetField("T61_RELATED", value); }
      }

      public string T62Description
      {
         get { return (string)GetField("T62_DESCRIPTION"); }
         set { SetField("T62_DESCRIPTION", value); }
      }

      public sbyte T62Europurchase
      {
         get { return (sbyte)GetField("T62_EUROPURCHASE"); }
         set { SetField("T62_EUROPURCHASE", value); }
      }

      public sbyte T62Eurosale
      {
         get { return (sbyte)GetField("T62_EUROSALE"); }
         set { SetField("T62_EUROSALE", value); }
      }

      /// <summary>
      /// sbyte has no null, and nothing here tells XmlSerializer to skip zero, so T62Inuse is
      /// written even when its value is 0.
      /// </summary>
      public sbyte T62Inuse
      {
         get { return (sbyte)GetField("T62_INUSE"); }
         set { SetField("T62_INUSE", value); }
      }

      public double T62Rate
      {
         get { return (double)GetField("T62_RATE"); }
         set { SetField("T62_RATE", value); }
      }

      public sbyte T62Related
      {
         get { return (sbyte)GetField("T62_RELATED"); }
         set { SetField("T62_RELATED", value); }
      }

      public string T63Description
      {
         get { return (string)GetField("T63_DESCRIPTION"); }
         set { SetField("T63_DESCRIPTION", value); }
      }

      public sbyte T63Europurchase
      {
         get { return (sbyte)GetField("T63_EUROPURCHASE"); }
         set { SetField("T63_EUROPURCHASE", value); }
      }

      public sbyte T63Eurosale
      {
         get { return (sbyte)GetField("T63_EUROSALE"); }
         set { SetField("T63_EUROSALE", value); }
      }

      public sbyte T63Inuse
      {
         get { return (sbyte)GetField("T63_INUSE"); }
         set { SetField("T63_INUSE", value); }
      }

      /// <summary>
      /// A rate of 0.0 is written and stored like any other value; nothing in this class treats
      /// zero as unset.
      /// </summary>
      public double T63Rate
      {
         get { return (double)GetField("T63_RATE"); }
         set { SetField("T63_RATE", value); }
      }

      public sbyte T63Related
      {
         get { return (sbyte)GetField("T63_RELATED"); }
         set { SetField("T63_RELATED", value); }
      }

      public string T64Description
      {
         get { return (string)GetField("T64_DESCRIPTION"); }
         set { SetField("T64_DESCRIPTION", value); }
      }

      public sbyte T64Europurchase
      {
         get { return (sbyte)GetField("T64_EUROPURCHASE"); }
         set { SetField("T64_EUROPURCHASE", value); }
      }

      public sbyte T64Eurosale
      {
         get { return (sbyte)GetField("T64_EUROSALE"); }
         set { SetField("T64_EUROSALE", value); }
      }

      public sbyte T64Inuse
      {
         get { return (sbyte)GetField("T64_INUSE"); }
         set { SetField("T64_INUSE", value); }
      }

      public double T64Rate
      {
         get { return (double)GetField("T64_RATE"); }
         set { SetField("T64_RATE", value); }
      }

      /// <summary>
      /// SetTaxRateRelated(64, v) builds "T64Related". Its sbyte parameter matches the type of this
      /// setter.
      /// </summary>
      public sbyte T64Related
      {
         get { return (sbyte)GetField("T64_RELATED"); }
         set { SetField("T64_RELATED", value); }
      }

      /// <summary>
      /// The setter passes the string as given, leading and trailing spaces included; this class
      /// trims and truncates nothing.
      /// </summary>
      public string T65Description
      {
         get { return (string)GetField("T65_DESCRIPTION"); }
         set { SetField("T65_DESCRIPTION", value); }
      }

      public sbyte T65Europurchase
      {
         get { return (sbyte)GetField("T65_EUROPURCHASE"); }
         set { SetField("T65_EUROPURCHASE", value); }
      }

      public sbyte T65Eurosale
      {
         get { return (sbyte)GetField("T65_EUROSALE"); }
         set { SetField("T65_EUROSALE", value); }
      }

      public sbyte T65Inuse
      {
         get { return (sbyte)GetField("T65_INUSE"); }
         set { SetField("T65_INUSE", value); }
      }

      public double T65Rate
      {
         get { return (double)GetField("T65_RATE"); }
         set { SetField("T65_RATE", value); }
      }

      public sbyte T65Related
      {
         get { return (sbyte)GetField("T65_RELATED"); }
         set { SetField("T65_RELATED", value); }
      }

      public string T66Description
      {
         get { return (string)GetField("T66_DESCRIPTION"); }
         set { SetField("T66_DESCRIPTION", value); }
      }

      /// <summary>
      /// Both the XML reader and direct assignment reach SetField through this one setter. The
      /// class has no other write path for T66_EUROPURCHASE.
      /// </summary>
      public sbyte T66Europurchase
      {
         get { return (sbyte)GetField("T66_EUROPURCHASE"); }
         set { SetField("T66_EUROPURCHASE", value); }
      }

      public sbyte T66Eurosale
      {
         get { return (sbyte)GetField("T66_EUROSALE"); }
         set { SetField("T66_EUROSALE", value); }
      }

      public sbyte T66Inuse
      {
         get { return (sbyte)GetField("T66_INUSE"); }
         set { SetField("T66_INUSE", value); }
      }

      public double T66Rate
      {
         get { return (double)GetField("T66_RATE"); }
         set { SetField("T66_RATE", value); }
      }

      public sbyte T66Related
      {
         get { return (sbyte)GetField("T66_RELATED"); }
         set { SetField("T66_RELATED", value); }
      }

      public string T67Description
      {
         get { return (string)GetField("T67_DESCRIPTION"); }
         set { SetField("T67_DESCRIPTION", value); }
      }

      public sbyte T67Europurchase
      {
         get { return (sbyte)GetField("T67_EUROPURCHASE"); }
         set { SetField("T67_EUROPURCHASE", value); }
      }

      /// <summary>
      /// Index 67 gives "T67Eurosale" through the helpers. GetTaxRateEurosale returns sbyte, the
      /// same type as this getter.
      /// </summary>
      public sbyte T67Eurosale
      {
         get { return (sbyte)GetField("T67_EUROSALE"); }
         set { SetField("T67_EUROSALE", value); }
      }

      public sbyte T67Inuse
      {
         get { return (sbyte)GetField("T67_INUSE"); }
         set { SetField("T67_INUSE", value); }
      }

      public double T67Rate
      {
         get { return (double)GetField("T67_RATE"); }
         set { SetField("T67_RATE", value); }
      }

      public sbyte T67Related
      {
         get { return (sbyte)GetField("T67_RELATED"); }
         set { SetField("T67_RELATED", value); }
      }

      public string T68Description
      {
         get { return (string)GetField("T68_DESCRIPTION"); }
         set { SetField("T68_DESCRIPTION", value); }
      }

      public sbyte T68Europurchase
      {
         get { return (sbyte)GetField("T68_EUROPURCHASE"); }
         set { SetField("T68_EUROPURCHASE", value); }
      }

      public sbyte T68Eurosale
      {
         get { return (sbyte)GetField("T68_EUROSALE"); }
         set { SetField("T68_EUROSALE", value); }
      }

      /// <summary>
      /// Example: T68Inuse = 2 compiles because 2 is a constant in sbyte's range. The value reaches
      /// SetField under T68_INUSE as 2; it is not changed to 1.
      /// </summary>
      public sbyte T68Inuse
      {
         get { return (sbyte)GetField("T68_INUSE"); }
         set { SetField("T68_INUSE", value); }
      }

      public double T68Rate
      {
         get { return (double)GetField("T68_RATE"); }
         set { SetField("T68_RATE", value); }
      }

      public sbyte T68Related
      {
         get { return (sbyte)GetField("T68_RELATED"); }
         set { SetField("T68_RELATED", value); }
      }

      public string T69Description
      {
         get { return (string)GetField("T69_DESCRIPTION"); }
         set { SetField("T69_DESCRIPTION", value); }
      }

      public sbyte T69Europurchase
      {
         get { return (sbyte)GetField("T69_EUROPURCHASE"); }
         set { SetField("T69_EUROPURCHASE", value); }
      }

      public sbyte T69Eurosale
      {
         get { return (sbyte)GetField("T69_EUROSALE"); }
         set { SetField("T69_EUROSALE", value); }
      }

      public sbyte T69Inuse
      {
         get { return (sbyte)GetField("T69_INUSE"); }
         set { SetField("T69_INUSE", value); }
      }

      /// <summary>
      /// Last of the sixties; the file continues with slot 6 and then T70.
      /// </summary>
      public double T69Rate
      {
         get { return (double)GetField("T69_RATE"); }
         set { SetField("T69_RATE", value); }
      }

      public sbyte T69Related
      {
         get { return (sbyte)GetField("T69_RELATED"); }
         set { SetField("T69_RELATED", value); }
      }

      /// <summary>
      /// GetTaxRateDescription(6) builds "T6Description", one of the single-digit names placed
      /// after its tens block.
      /// </summary>
      public string T6Description
      {
         get { return (string)GetField("T6_DESCRIPTION"); }
         set { SetField("T6_DESCRIPTION", value); }
      }

      public sbyte T6Europurchase
      {
         get { return (sbyte)GetField("T6_EUROPURCHASE"); }
         set { SetField("T6_EUROPURCHASE", value); }
      }

      public sbyte T6Eurosale
      {
         get { return (sbyte)GetField("T6_EUROSALE"); }
         set { SetField("T6_EUROSALE", value); }
      }

      public sbyte T6Inuse
      {
         get { return (sbyte)GetField("T6_INUSE"); }
         set { SetField("T6_INUSE", value); }
      }

      public double T6Rate
      {
         get { return (double)GetField("T6_RATE"); }
         set { SetField("T6_RATE", value); }
      }

      public sbyte T6Related
      {
         get { return (sbyte)GetField("T6_RELATED"); }
         set { SetField("T6_RELATED", value); }
      }

      public string T70Description
      {
         get { return (string)GetField("T70_DESCRIPTION"); }
         set { SetField("T70_DESCRIPTION", value); }
      }

      /// <summary>
      /// When serializing, the T70Europurchase element comes from this same getter. There is no
      /// separate path for XML.
      /// </summary>
      public sbyte T70Europurchase
      {
         get { return (sbyte)GetField("T70_EUROPURCHASE"); }
         set { SetField("T70_EUROPURCHASE", value); }
      }

      public sbyte T70Eurosale
      {
         get { return (sbyte)GetField("T70_EUROSALE"); }
         set { SetField("T70_EUROSALE", value); }
      }

      public sbyte T70Inuse
      {
         get { return (sbyte)GetField("T70_INUSE"); }
         set { SetField("T70_INUSE", value); }
      }

      public double T70Rate
      {
         get { return (double)GetField("T70_RATE"); }
         set { SetField("T70_RATE", value); }
      }

      public sbyte T70Related
      {
         get { return (sbyte)GetField("T70_RELATED"); }
         set { SetField("T70_RELATED", value); }
      }

      public string T71Description
      {
         get { return (string)GetField("T71_DESCRIPTION"); }
         set { SetField("T71_DESCRIPTION", value); }
      }

      public sbyte T71Europurchase
      {
         get { return (sbyte)GetField("T71_EUROPURCHASE"); }
         set { SetField("T71_EUROPURCHASE", value); }
      }

      /// <summary>
      /// The setter is public, so any caller or the XML reader can set T71_EUROSALE. Nothing in
      /// this class limits when it is called, whether before or after Read.
      /// </summary>
      public sbyte T71Eurosale
      {
         get { return (sbyte)GetField("T71_EUROSALE"); }
         set { SetField("T71_EUROSALE", value); }
      }

      public sbyte T71Inuse
      {
         get { return (sbyte)GetField("T71_INUSE"); }
         set { SetField("T71_INUSE", value); }
      }

      public double T71Rate
      {
         get { return (double)GetField("T71_RATE"); }
         set { SetField("T71_RATE", value); }
      }

      public sbyte T71Related
      {
         get { return (sbyte)GetField("T71_RELATED"); }
         set { SetField("T71_RELATED", value); }
      }

      public string T72Description
      {
         get { return (string)GetField("T72_DESCRIPTION"); }
         set { SetField("T72_DESCRIPTION", value); }
      }

      public sbyte T72Europurchase
      {
         get { return (sbyte)GetField("T72_EUROPURCHASE"); }
         set { SetField("T72_EUROPURCHASE", value); }
      }

      public sbyte T72Eurosale
      {
         get { return (sbyte)GetField("T72_EUROSALE"); }
         set { SetField("T72_EUROSALE", value); }
      }

      /// <summary>
      /// GetTaxRateInUse(72) builds "T72Inuse". The helper does not check the index, but 72 lies
      /// within 0 to 99 and so matches a declared property.
      /// </summary>
      public sbyte T72Inuse
      {
         get { return (sbyte)GetField("T72_INUSE"); }
         set { SetField("T72_INUSE", value); }
      }

      public double T72Rate
      {
         get { return (double)GetField("T72_RATE"); }
         set { SetField("T72_RATE", value); }
      }

      public sbyte T72Related
      {
         get { return (sbyte)GetField("T72_RELATED"); }
         set { SetField("T72_RELATED", value); }
      }

      public string T73Description
      {
         get { return (string)GetField("T73_DESCRIPTION"); }
         set { SetField("T73_DESCRIPTION", value); }
      }

      public sbyte T73Europurchase
      {
         get { return (sbyte)GetField("T73_EUROPURCHASE"); }
         set { SetField("T73_EUROPURCHASE", value); }
      }

      public sbyte T73Eurosale
      {
         get { return (sbyte)GetField("T73_EUROSALE"); }
         set { SetField("T73_EUROSALE", value); }
      }

      public sbyte T73Inuse
      {
         get { return (sbyte)GetField("T73_INUSE"); }
         set { SetField("T73_INUSE", value); }
      }

      /// <summary>
      /// Trace: T73Rate = 5 compiles because int converts implicitly to double, so SetField
      /// receives 5.0 under T73_RATE.
      /// </summary>
      public double T73Rate
      {
         get { return (double)GetField("T73_RATE"); }
         set { SetField("T73_RATE", value); }
      }

      public sbyte T73Related
      {
         get { return (sbyte)GetField("T73_RELATED"); }
         set { SetField("T73_RELATED", value); }
      }

      public string T74Description
      {
         get { return (string)GetField("T74_DESCRIPTION"); }
         set { SetField("T74_DESCRIPTION", value); }
      }

      public sbyte T74Europurchase
      {
         get { return (sbyte)GetField("T74_EUROPURCHASE"); }
         set { SetField("T74_EUROPURCHASE", value); }
      }

      public sbyte T74Eurosale
      {
         get { return (sbyte)GetField("T74_EUROSALE"); }
         set { SetField("T74_EUROSALE", value); }
      }

      public sbyte T74Inuse
      {
         get { return (sbyte)GetField("T74_INUSE"); }
         set { SetField("T74_INUSE", value); }
      }

      public double T74Rate
      {
         get { return (double)GetField("T74_RATE"); }
         set { SetField("T74_RATE", value); }
      }

      /// <summary>
      /// If T74_RELATED yields a value that cannot convert to sbyte, this getter throws on every
      /// read, including the one XmlSerializer makes.
      /// </summary>
      public sbyte T74Related
      {
         get { return (sbyte)GetField("T74_RELATED"); }
         set { SetField("T74_RELATED", value); }
      }

      /// <summary>
      /// Description is the only reference-typed member of each slot, so slot 75 can hold null here
      /// while its sbyte and double siblings cannot.
      /// </summary>
      public string T75Description
      {
         get { return (string)GetField("T75_DESCRIPTION"); }
         set { SetField("T75_DESCRIPTION", value); }
      }

      public sbyte T75Europurchase
      {
         get { return (sbyte)GetField("T75_EUROPURCHASE"); }
         set { SetField("T75_EUROPURCHASE", value); }
      }

      public sbyte T75Eurosale
      {
         get { return (sbyte)GetField("T75_EUROSALE"); }
         set { SetField("T75_EUROSALE", value); }
      }

      public sbyte T75Inuse
      {
         get { return (sbyte)GetField("T75_INUSE"); }
         set { SetField("T75_INUSE", value); }
      }

      public double T75Rate
      {
         get { return (double)GetField("T75_RATE"); }
         set { SetField("T75_RATE", value); }
      }

      public sbyte T75Related
      {
         get { return (sbyte)GetField("T75_RELATED"); }
         set { SetField("T75_RELATED", value); }
      }

      public string T76Description
      {
         get { return (string)GetField("T76_DESCRIPTION"); }
         set { SetField("T76_DESCRIPTION", value); }
      }

      /// <summary>
      /// Index 76 with the Europurchase helpers builds "T76Europurchase". Index 7 builds
      /// "T7Europurchase", a different slot declared later in the file.
      /// </summary>
      public sbyte T76Europurchase
      {
         get { return (sbyte)GetField("T76_EUROPURCHASE"); }
         set { SetField("T76_EUROPURCHASE", value); }
      }

      public sbyte T76Eurosale
      {
         get { return (sbyte)GetField("T76_EUROSALE"); }
         set { SetField("T76_EUROSALE", value); }
      }

      public sbyte T76Inuse
      {
         get { return (sbyte)GetField("T76_INUSE"); }
         set { SetField("T76_INUSE", value); }
      }

      public double T76Rate
      {
         get { return (double)GetField("T76_RATE"); }
         set { SetField("T76_RATE", value); }
      }

      public sbyte T76Related
      {
         get { return (sbyte)GetField("T76_RELATED"); }
         set { SetField("T76_RELATED", value); }
      }

      public string T77Description
      {
         get { return (string)GetField("T77_DESCRIPTION"); }
         set { SetField("T77_DESCRIPTION", value); }
      }

      public sbyte T77Europurchase
      {
         get { return (sbyte)GetField("T77_EUROPURCHASE"); }
         set { SetField("T77_EUROPURCHASE", value); }
      }

      /// <summary>
      /// On reading, the T77Eurosale element is matched case-sensitively, spelled exactly like the
      /// name "T77Eurosale" that the helpers build.
      /// </summary>
      public sbyte T77Eurosale
      {
         get { return (sbyte)GetField("T77_EUROSALE"); }
         set { SetField("T77_EUROSALE", value); }
      }

      public sbyte T77Inuse
      {
         get { return (sbyte)GetField("T77_INUSE"); }
         set { SetField("T77_INUSE", value); }
      }

      public double T77Rate
      {
         get { return (double)GetField("T77_RATE"); }
         set { SetField("T77_RATE", value); }
      }

      public sbyte T77Related
      {
         get { return (sbyte)GetField("T77_RELATED"); }
         set { SetField("T77_RELATED", value); }
      }

      public string T78Description
      {
         get { return (string)GetField("T78_DESCRIPTION"); }
         set { SetField("T78_DESCRIPTION", value); }
      }

      public sbyte T78Europurchase
      {
         get { return (sbyte)GetField("T78_EUROPURCHASE"); }
         set { SetField("T78_EUROPURCHASE", value); }
      }

      public sbyte T78Eurosale
      {
         get { return (sbyte)GetField("T78_EUROSALE"); }
         set { SetField("T78_EUROSALE", value); }
      }

      /// <summary>
      /// Each slot has its own Inuse key. Setting T78Inuse passes T78_INUSE to SetField and names
      /// no other slot.
      /// </summary>
      public sbyte T78Inuse
      {
         get { return (sbyte)GetField("T78_INUSE"); }
         set { SetField("T78_INUSE", value); }
      }

      public double T78Rate
      {
         get { return (double)GetField("T78_RATE"); }
         set { SetField("T78_RATE", value); }
      }

      public sbyte T78Related
      {
         get { return (sbyte)GetField("T78_RELATED"); }
         set { SetField("T78_RELATED", value); }
      }

      public string T79Description
      {
         get { return (string)GetField("T79_DESCRIPTION"); }
         set { SetField("T79_DESCRIPTION", value); }
      }

      public sbyte T79Europurchase
      {
         get { return (sbyte)GetField("T79_EUROPURCHASE"); }
         set { SetField("T79_EUROPURCHASE", value); }
      }

      public sbyte T79Eurosale
      {
         get { return (sbyte)GetField("T79_EUROSALE"); }
         set { SetField("T79_EUROSALE", value); }
      }

      public sbyte T79Inuse
      {
         get { return (sbyte)GetField("T79_INUSE"); }
         set { SetField("T79_INUSE", value); }
      }

      /// <summary>
      /// Closes the seventies; slot 7 and then T80 follow.
      /// </summary>
      public double T79Rate
      {
         get { return (double)GetField("T79_RATE"); }
         set { SetField("T79_RATE", value); }
      }

      public sbyte T79Related
      {
         get { return (sbyte)GetField("T79_RELATED"); }
         set { SetField("T79_RELATED", value); }
      }

      /// <summary>
      /// GetTaxRateDescription(7) builds "T7Description". The single-digit slots T1 to T9 each sit
      /// after their tens block, so T7 follows T79.
      /// </summary>
      public string T7Description
      {
         get { return (string)GetField("T7_DESCRIPTION"); }
         set { SetField("T7_DESCRIPTION", value); }
      }

      public sbyte T7Europurchase
      {
         get { return (sbyte)GetField("T7_EUROPURCHASE"); }
         set { SetField("T7_EUROPURCHASE", value); }
      }

      public sbyte T7Eurosale
      {
         get { return (sbyte)GetField("T7_EUROSALE"); }
         set { SetField("T7_EUROSALE", value); }
      }

      public sbyte T7Inuse
      {
         get { return (sbyte)GetField("T7_INUSE"); }
         set { SetField("T7_INUSE", value); }
      }

      public double T7Rate
      {
         get { return (double)GetField("T7_RATE"); }
         set { SetField("T7_RATE", value); }
      }

      public sbyte T7Related
      {
         get { return (sbyte)GetField("T7_RELATED"); }
         set { SetField("T7_RELATED", value); }
      }

      public string T80Description
      {
         get { return (string)GetField("T80_DESCRIPTION"); }
         set { SetField("T80_DESCRIPTION", value); }
      }

      /// <summary>
      /// SetTaxRateEuropurchase(80, 0) builds "T80Europurchase" and passes 0. This setter hands any
      /// value, zero included, straight to SetField.
      /// </summary>
      public sbyte T80Europurchase
      {
         get { return (sbyte)GetField("T80_EUROPURCHASE"); }
         set { SetField("T80_EUROPURCHASE", value); }
      }

      public sbyte T80Eurosale
      {
         get { return (sbyte)GetField("T80_EUROSALE"); }
         set { SetField("T80_EUROSALE", value); }
      }

      public sbyte T80Inuse
      {
         get { return (sbyte)GetField("T80_INUSE"); }
         set { SetField("T80_INUSE", value); }
      }

      public double T80Rate
      {
         get { return (double)GetField("T80_RATE"); }
         set { SetField("T80_RATE", value); }
      }

      public sbyte T80Related
      {
         get { return (sbyte)GetField("T80_RELATED"); }
         set { SetField("T80_RELATED", value); }
      }

      public string T81Description
      {
         get { return (string)GetField("T81_DESCRIPTION"); }
         set { SetField("T81_DESCRIPTION", value); }
      }

      public sbyte T81Europurchase
      {
         get { return (sbyte)GetField("T81_EUROPURCHASE"); }
         set { SetField("T81_EUROPURCHASE", value); }
      }

      /// <summary>
      /// Index 81 gives "T81Eurosale". The key T81_EUROSALE appears only in this getter and the
      /// setter below it.
      /// </summary>
      public sbyte T81Eurosale
      {
         get { return (sbyte)GetField("T81_EUROSALE"); }
         set { SetField("T81_EUROSALE", value); }
      }

      public sbyte T81Inuse
      {
         get { return (sbyte)GetField("T81_INUSE"); }
         set { SetField("T81_INUSE", value); }
      }

      public double T81Rate
      {
         get { return (double)GetField("T81_RATE"); }
         set { SetField("T81_RATE", value); }
      }

      public sbyte T81Related
      {
         get { return (sbyte)GetField("T81_RELATED"); }
         set { SetField("T81_RELATED", value); }
      }

      public string T82Description
      {
         get { return (string)GetField("T82_DESCRIPTION"); }
         set { SetField("T82_DESCRIPTION", value); }
      }

      public sbyte T82Europurchase
      {
         get { return (sbyte)GetField("T82_EUROPURCHASE"); }
         set { SetField("T82_EUROPURCHASE", value); }
      }

      public sbyte T82Eurosale
      {
         get { return (sbyte)GetField("T82_EUROSALE"); }
         set { SetField("T82_EUROSALE", value); }
      }

      /// <summary>
      /// The property knows its index only through the literal 82 in its name and key; no computed
      /// index is involved.
      /// </summary>
      public sbyte T82Inuse
      {
         get { return (sbyte)GetField("T82_INUSE"); }
         set { SetField("T82_INUSE", value); }
      }

      public double T82Rate
      {
         get { return (double)GetField("T82_RATE"); }
         set { SetField("T82_RATE", value); }
      }

      public sbyte T82Related
      {
         get { return (sbyte)GetField("T82_RELATED"); }
         set { SetField("T82_RELATED", value); }
      }

      public string T83Description
      {
         get { return (string)GetField("T83_DESCRIPTION"); }
         set { SetField("T83_DESCRIPTION", value); }
      }

      public sbyte T83Europurchase
      {
         get { return (sbyte)GetField("T83_EUROPURCHASE"); }
         set { SetField("T83_EUROPURCHASE", value); }
      }

      public sbyte T83Eurosale
      {
         get { return (sbyte)GetField("T83_EUROSALE"); }
         set { SetField("T83_EUROSALE", value); }
      }

      public sbyte T83Inuse
      {
         get { return (sbyte)GetField("T83_INUSE"); }
         set { SetField("T83_INUSE", value); }
      }

      /// <summary>
      /// GetTaxRate(83) builds "T83Rate". A caller looping from 0 to 99 through GetTaxRate reaches
      /// this property on its 84th step.
      /// </summary>
      public double T83Rate
      {
         get { return (double)GetField("T83_RATE"); }
         set { SetField("T83_RATE", value); }
      }

      public sbyte T83Related
      {
         get { return (sbyte)GetField("T83_RELATED"); }
         set { SetField("T83_RELATED", value); }
      }

      public string T84Description
      {
         get { return (string)GetField("T84_DESCRIPTION"); }
         set { SetField("T84_DESCRIPTION", value); }
      }

      public sbyte T84Europurchase
      {
         get { return (sbyte)GetField("T84_EUROPURCHASE"); }
         set { SetField("T84_EUROPURCHASE", value); }
      }

      public sbyte T84Eurosale
      {
         get { return (sbyte)GetField("T84_EUROSALE"); }
         set { SetField("T84_EUROSALE", value); }
      }

      public sbyte T84Inuse
      {
         get { return (sbyte)GetField("T84_INUSE"); }
         set { SetField("T84_INUSE", value); }
      }

      public double T84Rate
      {
         get { return (double)GetField("T84_RATE"); }
         set { SetField("T84_RATE", value); }
      }

      /// <summary>
      /// Setting T84Related to a negative sbyte such as -1 is allowed, and the value goes to
      /// SetField unchanged.
      /// </summary>
      public sbyte T84Related
      {
         get { return (sbyte)GetField("T84_RELATED"); }
         set { SetField("T84_RELATED", value); }
      }

      /// <summary>
      /// SetTaxRateDescription(85, s) builds "T85Description", the name of this property, and
      /// passes s on unchanged.
      /// </summary>
      public string T85Description
      {
         get { return (string)GetField("T85_DESCRIPTION"); }
         set { SetField("T85_DESCRIPTION", value); }
      }

      public sbyte T85Europurchase
      {
         get { return (sbyte)GetField("T85_EUROPURCHASE"); }
         set { SetField("T85_EUROPURCHASE", value); }
      }

      public sbyte T85Eurosale
      {
         get { return (sbyte)GetField("T85_EUROSALE"); }
         set { SetField("T85_EUROSALE", value); }
      }

      public sbyte T85Inuse
      {
         get { return (sbyte)GetField("T85_INUSE"); }
         set { SetField("T85_INUSE", value); }
      }

      public double T85Rate
      {
         get { return (double)GetField("T85_RATE"); }
         set { SetField("T85_RATE", value); }
      }

      public sbyte T85Related
      {
         get { return (sbyte)GetField("T85_RELATED"); }
         set { SetField("T85_RELATED", value); }
      }

      public string T86Description
      {
         get { return (string)GetField("T86_DESCRIPTION"); }
         set { SetField("T86_DESCRIPTION", value); }
      }

      /// <summary>
      /// The key T86_EUROPURCHASE upper-cases the property suffix as a single word, EUROPURCHASE.
      /// </summary>
      public sbyte T86Europurchase
      {
         get { return (sbyte)GetField("T86_EUROPURCHASE"); }
         set { SetField("T86_EUROPURCHASE", value); }
      }

      public sbyte T86Eurosale
      {
         get { return (sbyte)GetField("T86_EUROSALE"); }
         set { SetField("T86_EUROSALE", value); }
      }

      public sbyte T86Inuse
      {
         get { return (sbyte)GetField("T86_INUSE"); }
         set { SetField("T86_INUSE", value); }
      }

      public double T86Rate
      {
         get { return (double)GetField("T86_RATE"); }
         set { SetField("T86_RATE", value); }
      }

      public sbyte T86Related
      {
         get { return (sbyte)GetField("T86_RELATED"); }
         set { SetField("T86_RELATED", value); }
      }

      public string T87Description
      {
         get { return (string)GetField("T87_DESCRIPTION"); }
         set { SetField("T87_DESCRIPTION", value); }
      }

      public sbyte T87Europurchase
      {
         get { return (sbyte)GetField("T87_EUROPURCHASE"); }
         set { SetField("T87_EUROPURCHASE", value); }
      }

      /// <summary>
      /// An sbyte Eurosale value of 0 is still written to XML, because value-typed properties here
      /// are not omitted when zero.
      /// </summary>
      public sbyte T87Eurosale
      {
         get { return (sbyte)GetField("T87_EUROSALE"); }
         set { SetField("T87_EUROSALE", value); }
      }

      public sbyte T87Inuse
      {
         get { return (sbyte)GetField("T87_INUSE"); }
         set { SetField("T87_INUSE", value); }
      }

      public double T87Rate
      {
         get { return (double)GetField("T87_RATE"); }
         set { SetField("T87_RATE", value); }
      }

      public sbyte T87Related
      {
         get { return (sbyte)GetField("T87_RELATED"); }
         set { SetField("T87_RELATED", value); }
      }

      public string T88Description
      {
         get { return (string)GetField("T88_DESCRIPTION"); }
         set { SetField("T88_DESCRIPTION", value); }
      }

      public sbyte T88Europurchase
      {
         get { return (sbyte)GetField("T88_EUROPURCHASE"); }
         set { SetField("T88_EUROPURCHASE", value); }
      }

      public sbyte T88Eurosale
      {
         get { return (sbyte)GetField("T88_EUROSALE"); }
         set { SetField("T88_EUROSALE", value); }
      }

      /// <summary>
      /// T88Inuse casts to sbyte the same way as the Eurosale and Europurchase getters, so all four
      /// sbyte kinds fail the same way on a null field value.
      /// </summary>
      public sbyte T88Inuse
      {
         get { return (sbyte)GetField("T88_INUSE"); }
         set { SetField("T88_INUSE", value); }
      }

      public double T88Rate
      {
         get { return (double)GetField("T88_RATE"); }
         set { SetField("T88_RATE", value); }
      }

      public sbyte T88Related
      {
         get { return (sbyte)GetField("T88_RELATED"); }
         set { SetField("T88_RELATED", value); }
      }

      public string T89Description
      {
         get { return (string)GetField("T89_DESCRIPTION"); }
         set { SetField("T89_DESCRIPTION", value); }
      }

      public sbyte T89Europurchase
      {
         get { return (sbyte)GetField("T89_EUROPURCHASE"); }
         set { SetField("T89_EUROPURCHASE", value); }
      }

      public sbyte T89Eurosale
      {
         get { return (sbyte)GetField("T89_EUROSALE"); }
         set { SetField("T89_EUROSALE", value); }
      }

      public sbyte T89Inuse
      {
         get { return (sbyte)GetField("T89_INUSE"); }
         set { SetField("T89_INUSE", value); }
      }

      /// <summary>
      /// Closes the eighties; slot 8 and then T90 follow.
      /// </summary>
      public double T89Rate
      {
         get { return (double)GetField("T89_RATE"); }
         set { SetField("T89_RATE", value); }
      }

      public sbyte T89Related
      {
         get { return (sbyte)GetField("T89_RELATED"); }
         set { SetField("T89_RELATED", value); }
      }

      /// <summary>
      /// GetTaxRateDescription(8) builds "T8Description", the name of this single-digit slot placed
      /// after T89.
      /// </summary>
      public string T8Description
      {
         get { return (string)GetField("T8_DESCRIPTION"); }
         set { SetField("T8_DESCRIPTION", value); }
      }

      public sbyte T8Europurchase
      {
         get { return (sbyte)GetField("T8_EUROPURCHASE"); }
         set { SetField("T8_EUROPURCHASE", value); }
      }

      public sbyte T8Eurosale
      {
         get { return (sbyte)GetField("T8_EUROSALE"); }
         set { SetField("T8_EUROSALE", value); }
      }

      public sbyte T8Inuse
      {
         get { return (sbyte)GetField("T8_INUSE"); }
         set { SetField("T8_INUSE", value); }
      }

      public double T8Rate
      {
         get { return (double)GetField("T8_RATE"); }
         set { SetField("T8_RATE", value); }
      }

      public sbyte T8Related
      {
         get { return (sbyte)GetField("T8_RELATED"); }
         set { SetField("T8_RELATED", value); }
      }

      public string T90Description
      {
         get { return (string)GetField("T90_DESCRIPTION"); }
         set { SetField("T90_DESCRIPTION", value); }
      }

      /// <summary>
      /// Index 90 with the Europurchase helpers builds "T90Europurchase". Index 900 builds
      /// "T900Europurchase", which no property here matches.
      /// </summary>
      public sbyte T90Europurchase
      {
         get { return (sbyte)GetField("T90_EUROPURCHASE"); }
         set { SetField("T90_EUROPURCHASE", value); }
      }

      public sbyte T90Eurosale
      {
         get { return (sbyte)GetField("T90_EUROSALE"); }
         set { SetField("T90_EUROSALE", value); }
      }

      public sbyte T90Inuse
      {
         get { return (sbyte)GetField("T90_INUSE"); }
         set { SetField("T90_INUSE", value); }
      }

      public double T90Rate
      {
         get { return (double)GetField("T90_RATE"); }
         set { SetField("T90_RATE", value); }
      }

      public sbyte T90Related
      {
         get { return (sbyte)GetField("T90_RELATED"); }
         set { SetField("T90_RELATED", value); }
      }

      public string T91Description
      {
         get { return (string)GetField("T91_DESCRIPTION"); }
         set { SetField("T91_DESCRIPTION", value); }
      }

      public sbyte T91Europurchase
      {
         get { return (sbyte)GetField("T91_EUROPURCHASE"); }
         set { SetField("T91_EUROPURCHASE", value); }
      }

      /// <summary>
      /// T91Eurosale and T91_EUROSALE are two spellings for one slot: the first is the property
      /// name used by XML and the helpers, the second is the key used with GetField and SetField.
      /// </summary>
      public sbyte T91Eurosale
      {
         get { return (sbyte)GetField("T91_EUROSALE"); }
         set { SetField("T91_EUROSALE", value); }
      }

      public sbyte T91Inuse
      {
         get { return (sbyte)GetField("T91_INUSE"); }
         set { SetField("T91_INUSE", value); }
      }

      public double T91Rate
      {
         get { return (double)GetField("T91_RATE"); }
         set { SetField("T91_RATE", value); }
      }

      public sbyte T91Related
      {
         get { return (sbyte)GetField("T91_RELATED"); }
         set { SetField("T91_RELATED", value); }
      }

      public string T92Description
      {
         get { return (string)GetField("T92_DESCRIPTION"); }
         set { SetField("T92_DESCRIPTION", value); }
      }

      public sbyte T92Europurchase
      {
         get { return (sbyte)GetField("T92_EUROPURCHASE"); }
         set { SetField("T92_EUROPURCHASE", value); }
      }

      public sbyte T92Eurosale
      {
         get { return (sbyte)GetField("T92_EUROSALE"); }
         set { SetField("T92_EUROSALE", value); }
      }

      /// <summary>
      /// GetTaxRateInUse(92) builds "T92Inuse" and returns sbyte, the same type as this getter.
      /// </summary>
      public sbyte T92Inuse
      {
         get { return (sbyte)GetField("T92_INUSE"); }
         set { SetField("T92_INUSE", value); }
      }

      public double T92Rate
      {
         get { return (double)GetField("T92_RATE"); }
         set { SetField("T92_RATE", value); }
      }

      public sbyte T92Related
      {
         get { return (sbyte)GetField("T92_RELATED"); }
         set { SetField("T92_RELATED", value); }
      }

      public string T93Description
      {
         get { return (string)GetField("T93_DESCRIPTION"); }
         set { SetField("T93_DESCRIPTION", value); }
      }

      public sbyte T93Europurchase
      {
         get { return (sbyte)GetField("T93_EUROPURCHASE"); }
         set { SetField("T93_EUROPURCHASE", value); }
      }

      public sbyte T93Eurosale
      {
         get { return (sbyte)GetField("T93_EUROSALE"); }
         set { SetField("T93_EUROSALE", value); }
      }

      public sbyte T93Inuse
      {
         get { return (sbyte)GetField("T93_INUSE"); }
         set { SetField("T93_INUSE", value); }
      }

      /// <summary>
      /// Example: T93Rate = 0.175 passes 0.175 to SetField under T93_RATE. This class does not
      /// scale the double or turn it into a percentage.
      /// </summary>
      public double T93Rate
      {
         get { return (double)GetField("T93_RATE"); }
         set { SetField("T93_RATE", value); }
      }

      public sbyte T93Related
      {
         get { return (sbyte)GetField("T93_RELATED"); }
         set { SetField("T93_RELATED", value); }
      }

      public string T94Description
      {
         get { return (string)GetField("T94_DESCRIPTION"); }
         set { SetField("T94_DESCRIPTION", value); }
      }

      public sbyte T94Europurchase
      {
         get { return (sbyte)GetField("T94_EUROPURCHASE"); }
         set { SetField("T94_EUROPURCHASE", value); }
      }

      public sbyte T94Eurosale
      {
         get { return (sbyte)GetField("T94_EUROSALE"); }
         set { SetField("T94_EUROSALE", value); }
      }

      public sbyte T94Inuse
      {
         get { return (sbyte)GetField("T94_INUSE"); }
         set { SetField("T94_INUSE", value); }
      }

      public double T94Rate
      {
         get { return (double)GetField("T94_RATE"); }
         set { SetField("T94_RATE", value); }
      }

      /// <summary>
      /// This class computes nothing across slots. The sbyte under T94_RELATED is read and written
      /// as a plain number.
      /// </summary>
      public sbyte T94Related
      {
         get { return (sbyte)GetField("T94_RELATED"); }
         set { SetField("T94_RELATED", value); }
      }

      /// <summary>
      /// Slot 95 uses the usual pair of literals, T95_DESCRIPTION in the getter and the setter. The
      /// helpers build "T95Description" for index 95.
      /// </summary>
      public string T95Description
      {
         get { return (string)GetField("T95_DESCRIPTION"); }
         set { SetField("T95_DESCRIPTION", value); }
      }

      public sbyte T95Europurchase
      {
         get { return (sbyte)GetField("T95_EUROPURCHASE"); }
         set { SetField("T95_EUROPURCHASE", value); }
      }

      public sbyte T95Eurosale
      {
         get { return (sbyte)GetField("T95_EUROSALE"); }
         set { SetField("T95_EUROSALE", value); }
      }

      public sbyte T95Inuse
      {
         get { return (sbyte)GetField("T95_INUSE"); }
         set { SetField("T95_INUSE", value); }
      }

      public double T95Rate
      {
         get { return (double)GetField("T95_RATE"); }
         set { SetField("T95_RATE", value); }
      }

      public sbyte T95Related
      {
         get { return (sbyte)GetField("T95_RELATED"); }
         set { SetField("T95_RELATED", value); }
      }

      public string T96Description
      {
         get { return (string)GetField("T96_DESCRIPTION"); }
         set { SetField("T96_DESCRIPTION", value); }
      }

      /// <summary>
      /// In unchecked code, a caller's (sbyte)300 becomes 44 (300 - 256) before it reaches this
      /// setter, so 44 is the value passed on.
      /// </summary>
      public sbyte T96Europurchase
      {
         get { return (sbyte)GetField("T96_EUROPURCHASE"); }
         set { SetField("T96_EUROPURCHASE", value); }
      }

      public sbyte T96Eurosale
      {
         get { return (sbyte)GetField("T96_EUROSALE"); }
         set { SetField("T96_EUROSALE", value); }
      }

      public sbyte T96Inuse
      {
         get { return (sbyte)GetField("T96_INUSE"); }
         set { SetField("T96_INUSE", value); }
      }

      public double T96Rate
      {
         get { return (double)GetField("T96_RATE"); }
         set { SetField("T96_RATE", value); }
      }

      public sbyte T96Related
      {
         get { return (sbyte)GetField("T96_RELATED"); }
         set { SetField("T96_RELATED", value); }
      }

      public string T97Description
      {
         get { return (string)GetField("T97_DESCRIPTION"); }
         set { SetField("T97_DESCRIPTION", value); }
      }

      public sbyte T97Europurchase
      {
         get { return (sbyte)GetField("T97_EUROPURCHASE"); }
         set { SetField("T97_EUROPURCHASE", value); }
      }

      /// <summary>
      /// GetTaxRateEurosale(97) builds "T97Eurosale". At the other end, index 9 builds
      /// "T9Eurosale", which is declared last in the file.
      /// </summary>
      public sbyte T97Eurosale
      {
         get { return (sbyte)GetField("T97_EUROSALE"); }
         set { SetField("T97_EUROSALE", value); }
      }

      public sbyte T97Inuse
      {
         get { return (sbyte)GetField("T97_INUSE"); }
         set { SetField("T97_INUSE", value); }
      }

      public double T97Rate
      {
         get { return (double)GetField("T97_RATE"); }
         set { SetField("T97_RATE", value); }
      }

      public sbyte T97Related
      {
         get { return (sbyte)GetField("T97_RELATED"); }
         set { SetField("T97_RELATED", value); }
      }

      public string T98Description
      {
         get { return (string)GetField("T98_DESCRIPTION"); }
         set { SetField("T98_DESCRIPTION", value); }
      }

      public sbyte T98Europurchase
      {
         get { return (sbyte)GetField("T98_EUROPURCHASE"); }
         set { SetField("T98_EUROPURCHASE", value); }
      }

      public sbyte T98Eurosale
      {
         get { return (sbyte)GetField("T98_EUROSALE"); }
         set { SetField("T98_EUROSALE", value); }
      }

      /// <summary>
      /// Example: SetTaxRateInUse(98, 1) builds "T98Inuse", and assigning T98Inuse = 1 hands 1 to
      /// SetField under T98_INUSE.
      /// </summary>
      public sbyte T98Inuse
      {
         get { return (sbyte)GetField("T98_INUSE"); }
         set { SetField("T98_INUSE", value); }
      }

      public double T98Rate
      {
         get { return (double)GetField("T98_RATE"); }
         set { SetField("T98_RATE", value); }
      }

      public sbyte T98Related
      {
         get { return (sbyte)GetField("T98_RELATED"); }
         set { SetField("T98_RELATED", value); }
      }

      /// <summary>
      /// Slot 99 is the highest index that has properties here. GetTaxRateDescription(99) builds
      /// "T99Description", and 100 builds a name that no property matches.
      /// </summary>
      public string T99Description
      {
         get { return (string)GetField("T99_DESCRIPTION"); }
         set { SetField("T99_DESCRIPTION", value); }
      }

      public sbyte T99Europurchase
      {
         get { return (sbyte)GetField("T99_EUROPURCHASE"); }
         set { SetField("T99_EUROPURCHASE", value); }
      }

      public sbyte T99Eurosale
      {
         get { return (sbyte)GetField("T99_EUROSALE"); }
         set { SetField("T99_EUROSALE", value); }
      }

      public sbyte T99Inuse
      {
         get { return (sbyte)GetField("T99_INUSE"); }
         set { SetField("T99_INUSE", value); }
      }

      public double T99Rate
      {
         get { return (double)GetField("T99_RATE"); }
         set { SetField("T99_RATE", value); }
      }

      public sbyte T99Related
      {
         get { return (sbyte)GetField("T99_RELATED"); }
         set { SetField("T99_RELATED", value); }
      }

      /// <summary>
      /// Slot 9 is declared after T99, which makes it the last tax slot in the file.
      /// GetTaxRateDescription(9) builds "T9Description".
      /// </summary>
      public string T9Description
      {
         get { return (string)GetField("T9_DESCRIPTION"); }
         set { SetField("T9_DESCRIPTION", value); }
      }

      public sbyte T9Europurchase
      {
         get { return (sbyte)GetField("T9_EUROPURCHASE"); }
         set { SetField("T9_EUROPURCHASE", value); }
      }

      public sbyte T9Eurosale
      {
         get { return (sbyte)GetField("T9_EUROSALE"); }
         set { SetField("T9_EUROSALE", value); }
      }

      public sbyte T9Inuse
      {
         get { return (sbyte)GetField("T9_INUSE"); }
         set { SetField("T9_INUSE", value); }
      }

      /// <summary>
      /// GetTaxRate(9) builds "T9Rate" with one digit, the name of this property.
      /// </summary>
      public double T9Rate
      {
         get { return (double)GetField("T9_RATE"); }
         set { SetField("T9_RATE", value); }
      }

      public sbyte T9Related
      {
         get { return (sbyte)GetField("T9_RELATED"); }
         set { SetField("T9_RELATED", value); }
      }

      /// <summary>
      /// After the tax slots the name order continues: UniqueNo sorts after T9Related and before
      /// VatliabilityNo. Its key UNIQUE_NO is read and written like the counters near the top of
      /// the class.
      /// </summary>
      public int UniqueNo
      {
         // The value is cast to int on each read, so a null from GetField makes this getter throw,
         // as with AccrualsNo.
         get { return (int)GetField("UNIQUE_NO"); }
         set { SetField("UNIQUE_NO", value); }
      }

      /// <summary>
      /// Last property in name order. The key VATLIABILITY_NO keeps vatliability as one word, since
      /// only the capital N starts a new segment.
      /// </summary>
      public int VatliabilityNo
      {
         get { return (int)GetField("VATLIABILITY_NO"); }
         set { SetField("VATLIABILITY_NO", value); }
      }
   }
}
