/*
 * Holds one ControlData record for XML export and import. Two values are written as attributes. A
 * run of Int32 values, one Int16 and two DateTime values are written as child elements, and one
 * hundred numbered slots, T0 to T99, add six more elements each. A slot can be reached through its
 * typed properties or by number through six Get/Set pairs. These turn the number into a property
 * name such as T12Rate and pass it, with this object, to GetProperty or SetProperty from ExpBase.
 * That string is the only tie between a number and a property, so the compiler does not check it.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// When XmlSerializer writes this type as the document root, the element is named ControlData
    /// rather than ExpControlData. Reading expects that same root name, so changing it makes
    /// existing files fail to load with an InvalidOperationException.
    /// </summary>
    [XmlRoot("ControlData")]
    public class ExpControlData : ExpBase
    {
        /// <summary>
        /// Id and ExpRef are the only members written as attributes of the ControlData element.
        /// Every other property becomes a child element named after the property, so renaming any
        /// property changes the file format. Id has no DefaultValue, so it is written even when it
        /// holds 0.
        /// </summary>
        [XmlAttribute]
        public Int32 Id { get; set; }
        /// <summary>
        /// An ExpRef equal to the declared default is not written, and a null ExpRef is not written
        /// either. XmlSerializer never applies DefaultValue when reading. If the attribute is
        /// absent, the property keeps what a fresh instance holds, which is null.
        /// </summary>
        [XmlAttribute]
        [DefaultValue("")]
        public String ExpRef { get; set; }
        /// <summary>
        /// Each Int32 member with DefaultValue(0) is skipped on output while it holds 0. On input,
        /// a missing element leaves the auto-property at its initial 0, so a value of 0 still
        /// survives a write and read cycle. Example: AccrualsNo = 0 produces no element, while
        /// AccrualsNo = 4 produces one element holding 4, which reads back as 4.
        /// </summary>
        [DefaultValue(0)]
        public Int32 AccrualsNo { get; set; }
        [DefaultValue(0)]
        public Int32 BaddebtsNo { get; set; }
        /// <summary>
        /// Nothing in this class sets, checks or relates these Int32 members to each other.
        /// Negative values and values up to Int32.MaxValue are stored and written exactly as given.
        /// </summary>
        [DefaultValue(0)]
        public Int32 CreditorsNo { get; set; }
        [DefaultValue(0)]
        public Int32 DebtorsNo { get; set; }
        [DefaultValue(0)]
        public Int32 DefbankNo { get; set; }
        [DefaultValue(0)]
        public Int32 DeffinanceNo { get; set; }
        [DefaultValue(0)]
        public Int32 DefrevalueNo { get; set; }
        [DefaultValue(0)]
        public Int32 DefsalesNo { get; set; }
        /// <summary>
        /// The Last* members are plain storage like the rest. No code here advances them or
        /// compares them with the NoOf* members, so keeping them consistent is left to whoever
        /// fills the object.
        /// </summary>
        [DefaultValue(0)]
        public Int32 LastCredit { get; set; }
        [DefaultValue(0)]
        public Int32 LastGdn { get; set; }
        [DefaultValue(0)]
        public Int32 LastGrn { get; set; }
        [DefaultValue(0)]
        public Int32 LastInvoice { get; set; }
        [DefaultValue(0)]
        public Int32 LastPop { get; set; }
        [DefaultValue(0)]
        public Int32 LastSop { get; set; }
        [DefaultValue(0)]
        public Int32 ManualadjustmentsNo { get; set; }
        [DefaultValue(0)]
        public Int32 MispostingsNo { get; set; }
        /// <summary>
        /// The NoOf* members are not tied to any collection in this class and are not computed from
        /// one. A count set here is written as given, even if it disagrees with other data.
        /// </summary>
        [DefaultValue(0)]
        public Int32 NoOfAssets { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfBank { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfContacts { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfHeaders { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfInvoice { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfNominal { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfPop { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfPurchase { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfSales { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfSop { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfSplits { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfStock { get; set; }
        [DefaultValue(0)]
        public Int32 NoOfUsage { get; set; }
        /// <summary>
        /// PdiscountNo, and the similarly named members further down such as SdiscountNo and
        /// StaxNo, are independent Int32 properties. They follow the same omit-when-0 rule as every
        /// other Int32 member with DefaultValue(0).
        /// </summary>
        [DefaultValue(0)]
        public Int32 PdiscountNo { get; set; }
        [DefaultValue(0)]
        public Int32 PlyearacNo { get; set; }
        [DefaultValue(0)]
        public Int32 PrepaymentsNo { get; set; }
        [DefaultValue(0)]
        public Int32 ProtectNo { get; set; }
        [DefaultValue(0)]
        public Int32 PtaxNo { get; set; }
        /// <summary>
        /// The default string parses to 1 January of year 1 at midnight, which equals
        /// DateTime.MinValue and default(DateTime). A timestamp that was never set is therefore
        /// left out of the XML, and a reader that finds no element leaves it at that same value. A
        /// set date is written as an xs:dateTime string.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; }
        /// <summary>
        /// Held as Int16, while the per-slot markers below are Byte. This class stores any value
        /// from -32768 to 32767 and gives no meaning to any of them.
        /// </summary>
        [DefaultValue(0)]
        public Int16 RecordDeleted { get; set; }
        /// <summary>
        /// Same default handling as RecordCreateDate. No code here orders the two timestamps, so a
        /// modify date earlier than the create date is kept and written as given.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; }
        [DefaultValue(0)]
        public Int32 SdiscountNo { get; set; }
        [DefaultValue(0)]
        public Int32 StaxNo { get; set; }
        [DefaultValue(0)]
        public Int32 SuspenseNo { get; set; }
        /// <summary>
        /// Builds the property name from the index with no padding: index 3 gives T3Description and
        /// index 42 gives T42Description. Properties exist only for 0 to 99. Index 100 builds
        /// T100Description and -1 builds T-1Description, and neither names a property of this
        /// class; what then happens is left to GetProperty.
        /// </summary>
        public String GetTaxRateDescription(int index)
        {
            // The string built here is the only tie to the property. Renaming a T*Description
            // property keeps the code compiling, while this lookup no longer matches that name.
            return GetProperty(this, "T" + index + "Description");
        }
        /// <summary>
        /// Passes value to SetProperty unchecked, under the same name scheme, so
        /// SetTaxRateDescription(42, "x") targets T42Description. A null value, or a string of any
        /// length, is handed on unchanged.
        /// </summary>
        public void SetTaxRateDescription(int index, String value)
        {
            SetProperty(this, "T" + index + "Description", value);
        }
        /// <summary>
        /// Slot 0 is declared beside its accessors, while slots 1 to 99 follow sorted as text, so
        /// T10 to T19 come before T1. A slot's position in the class says nothing about its number;
        /// find a slot by its name when editing.
        /// </summary>
        [DefaultValue("")]
        public String T0Description { get; set; }
        /// <summary>
        /// Index 12 builds T12Europurchase. Every Europurchase property is a Byte, matching this
        /// method's return type, so any slot that is added must keep that type for the two to line
        /// up.
        /// </summary>
        public Byte GetTaxRateEuropurchase(int index)
        {
            return GetProperty(this, "T" + index + "Europurchase");
        }
        /// <summary>
        /// The value is a Byte, so it ranges from 0 to 255. No narrower range is imposed here, and
        /// the value goes to SetProperty as given.
        /// </summary>
        public void SetTaxRateEuropurchase(int index, Byte value)
        {
            SetProperty(this, "T" + index + "Europurchase", value);
        }
        /// <summary>
        /// Like every per-slot Byte, this value is stored as given. No code in this class reads it.
        /// </summary>
        [DefaultValue(0)]
        public Byte T0Europurchase { get; set; }
        /// <summary>
        /// Index 40 builds T40Eurosale. Each Eurosale property is a Byte, the same type this method
        /// returns.
        /// </summary>
        public Byte GetTaxRateEurosale(int index)
        {
            return GetProperty(this, "T" + index + "Eurosale");
        }
        /// <summary>
        /// Uses the same name scheme as the getter, so SetTaxRateEurosale(40, 1) targets
        /// T40Eurosale. The Byte is passed on unchecked.
        /// </summary>
        public void SetTaxRateEurosale(int index, Byte value)
        {
            SetProperty(this, "T" + index + "Eurosale", value);
        }
        [DefaultValue(0)]
        public Byte T0Eurosale { get; set; }
        /// <summary>
        /// The method is named InUse, but the string it builds ends in Inuse. That is the spelling
        /// the properties use, from T0Inuse to T99Inuse. The lookup depends on the string, not on
        /// the method name.
        /// </summary>
        public Byte GetTaxRateInUse(int index)
        {
            return GetProperty(this, "T" + index + "Inuse");
        }
        /// <summary>
        /// SetTaxRateInUse(7, 1) targets T7Inuse. Nothing here consults Inuse before touching the
        /// other five values of a slot, so setting it to 0 neither clears nor hides that slot's
        /// Rate or Description.
        /// </summary>
        public void SetTaxRateInUse(int index, Byte value)
        {
            SetProperty(this, "T" + index + "Inuse", value);
        }
        [DefaultValue(0)]
        public Byte T0Inuse { get; set; }
        /// <summary>
        /// Index 0 builds T0Rate and index 99 builds T99Rate, which are the lowest and highest
        /// numbers this class declares. The Double is returned with no rounding or range check.
        /// </summary>
        public Double GetTaxRate(int index)
        {
            return GetProperty(this, "T" + index + "Rate");
        }
        /// <summary>
        /// The value is not checked here. Negative, fractional or very large Doubles are all handed
        /// to SetProperty as given.
        /// </summary>
        public void SetTaxRate(int index, Double value)
        {
            SetProperty(this, "T" + index + "Rate", value);
        }
        /// <summary>
        /// Each slot's six values are separate auto-properties. Setting T0Rate changes no other
        /// member of slot 0.
        /// </summary>
        [DefaultValue(0)]
        public Double T0Rate { get; set; }
        /// <summary>
        /// Index 5 builds T5Related. The value is read as a Byte, the type every Related property
        /// has.
        /// </summary>
        public Byte GetTaxRateRelated(int index)
        {
            return GetProperty(this, "T" + index + "Related");
        }
        /// <summary>
        /// Follows the same scheme as the getter, so SetTaxRateRelated(5, 2) targets T5Related.
        /// </summary>
        public void SetTaxRateRelated(int index, Byte value)
        {
            SetProperty(this, "T" + index + "Related", value);
        }
        [DefaultValue(0)]
        public Byte T0Related { get; set; }
        /// <summary>
        /// GetTaxRateDescription(10) builds T10Description and lands here, not on T1Description,
        /// because the whole number 10 goes into the name. Slots 10 to 19 sit together because
        /// their names sort together as text.
        /// </summary>
        [DefaultValue("")]
        public String T10Description { get; set; }
        [DefaultValue(0)]
        public Byte T10Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T10Eurosale { get; set; }
        /// <summary>
        /// SetTaxRateInUse(10, value) targets this name. The Byte is stored as given, and no code
        /// in this class reads it to decide whether slot 10's other five values count.
        /// </summary>
        [DefaultValue(0)]
        public Byte T10Inuse { get; set; }
        [DefaultValue(0)]
        public Double T10Rate { get; set; }
        [DefaultValue(0)]
        public Byte T10Related { get; set; }
        /// <summary>
        /// Slot 11 is written as six elements: T11Description, T11Europurchase, T11Eurosale,
        /// T11Inuse, T11Rate and T11Related. These carry the same six suffixes the indexed
        /// accessors append, so the element names and the lookup names are the same set.
        /// </summary>
        [DefaultValue("")]
        public String T11Description { get; set; }
        [DefaultValue(0)]
        public Byte T11Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T11Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T11Inuse { get; set; }
        [DefaultValue(0)]
        public Double T11Rate { get; set; }
        [DefaultValue(0)]
        public Byte T11Related { get; set; }
        [DefaultValue("")]
        public String T12Description { get; set; }
        [DefaultValue(0)]
        public Byte T12Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T12Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T12Inuse { get; set; }
        [DefaultValue(0)]
        public Double T12Rate { get; set; }
        [DefaultValue(0)]
        public Byte T12Related { get; set; }
        [DefaultValue("")]
        public String T13Description { get; set; }
        [DefaultValue(0)]
        public Byte T13Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T13Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T13Inuse { get; set; }
        [DefaultValue(0)]
        public Double T13Rate { get; set; }
        [DefaultValue(0)]
        public Byte T13Related { get; set; }
        /// <summary>
        /// A description holding characters that XML reserves, such as &lt; or &amp;, is escaped by
        /// XmlSerializer on output and restored on input. No escaping is needed before setting it.
        /// </summary>
        [DefaultValue("")]
        public String T14Description { get; set; }
        [DefaultValue(0)]
        public Byte T14Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T14Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T14Inuse { get; set; }
        [DefaultValue(0)]
        public Double T14Rate { get; set; }
        [DefaultValue(0)]
        public Byte T14Related { get; set; }
        [DefaultValue("")]
        public String T15Description { get; set; }
        [DefaultValue(0)]
        public Byte T15Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T15Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T15Inuse { get; set; }
        [DefaultValue(0)]
        public Double T15Rate { get; set; }
        /// <summary>
        /// No code here treats a Related value as a reference to another slot, or checks it.
        /// SetTaxRateRelated(15, 200) stores 200 as given.
        /// </summary>
        [DefaultValue(0)]
        public Byte T15Related { get; set; }
        [DefaultValue("")]
        public String T16Description { get; set; }
        [DefaultValue(0)]
        public Byte T16Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T16Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T16Inuse { get; set; }
        [DefaultValue(0)]
        public Double T16Rate { get; set; }
        [DefaultValue(0)]
        public Byte T16Related { get; set; }
        /// <summary>
        /// Each slot is independent: setting T17Description leaves T16 and T18 unchanged. Nothing
        /// requires descriptions to be unique across the hundred slots.
        /// </summary>
        [DefaultValue("")]
        public String T17Description { get; set; }
        [DefaultValue(0)]
        public Byte T17Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T17Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T17Inuse { get; set; }
        [DefaultValue(0)]
        public Double T17Rate { get; set; }
        [DefaultValue(0)]
        public Byte T17Related { get; set; }
        [DefaultValue("")]
        public String T18Description { get; set; }
        [DefaultValue(0)]
        public Byte T18Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T18Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T18Inuse { get; set; }
        [DefaultValue(0)]
        public Double T18Rate { get; set; }
        [DefaultValue(0)]
        public Byte T18Related { get; set; }
        [DefaultValue("")]
        public String T19Description { get; set; }
        [DefaultValue(0)]
        public Byte T19Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T19Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T19Inuse { get; set; }
        [DefaultValue(0)]
        public Double T19Rate { get; set; }
        [DefaultValue(0)]
        public Byte T19Related { get; set; }
        /// <summary>
        /// Slot 1 is declared after slot 19 because the names sort as text, yet
        /// GetTaxRateDescription(1) still builds T1Description and reaches it. Each single-digit
        /// slot from 1 to 9 follows the two-digit run that shares its first digit.
        /// </summary>
        [DefaultValue("")]
        public String T1Description { get; set; }
        [DefaultValue(0)]
        public Byte T1Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T1Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T1Inuse { get; set; }
        [DefaultValue(0)]
        public Double T1Rate { get; set; }
        [DefaultValue(0)]
        public Byte T1Related { get; set; }
        /// <summary>
        /// The six values of a slot are separate properties with no link among them. SetTaxRate(20,
        /// 0.5) changes T20Rate only, and T20Inuse keeps whatever it held.
        /// </summary>
        [DefaultValue("")]
        public String T20Description { get; set; }
        [DefaultValue(0)]
        public Byte T20Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T20Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T20Inuse { get; set; }
        /// <summary>
        /// A Double accepts NaN and the infinities. XmlSerializer writes those as NaN, INF and -INF
        /// and reads them back, so such values survive a round trip unchanged.
        /// </summary>
        [DefaultValue(0)]
        public Double T20Rate { get; set; }
        [DefaultValue(0)]
        public Byte T20Related { get; set; }
        [DefaultValue("")]
        public String T21Description { get; set; }
        [DefaultValue(0)]
        public Byte T21Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T21Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T21Inuse { get; set; }
        [DefaultValue(0)]
        public Double T21Rate { get; set; }
        [DefaultValue(0)]
        public Byte T21Related { get; set; }
        [DefaultValue("")]
        public String T22Description { get; set; }
        [DefaultValue(0)]
        public Byte T22Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T22Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T22Inuse { get; set; }
        [DefaultValue(0)]
        public Double T22Rate { get; set; }
        [DefaultValue(0)]
        public Byte T22Related { get; set; }
        [DefaultValue("")]
        public String T23Description { get; set; }
        [DefaultValue(0)]
        public Byte T23Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T23Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T23Inuse { get; set; }
        [DefaultValue(0)]
        public Double T23Rate { get; set; }
        [DefaultValue(0)]
        public Byte T23Related { get; set; }
        [DefaultValue("")]
        public String T24Description { get; set; }
        [DefaultValue(0)]
        public Byte T24Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T24Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T24Inuse { get; set; }
        [DefaultValue(0)]
        public Double T24Rate { get; set; }
        [DefaultValue(0)]
        public Byte T24Related { get; set; }
        /// <summary>
        /// Adding a seventh value per slot would need a property with the new suffix on every one
        /// of the hundred slots, plus a matching Get/Set pair. The accessors only build names and
        /// leave finding them to ExpBase.
        /// </summary>
        [DefaultValue("")]
        public String T25Description { get; set; }
        [DefaultValue(0)]
        public Byte T25Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T25Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T25Inuse { get; set; }
        [DefaultValue(0)]
        public Double T25Rate { get; set; }
        [DefaultValue(0)]
        public Byte T25Related { get; set; }
        [DefaultValue("")]
        public String T26Description { get; set; }
        [DefaultValue(0)]
        public Byte T26Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T26Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T26Inuse { get; set; }
        [DefaultValue(0)]
        public Double T26Rate { get; set; }
        [DefaultValue(0)]
        public Byte T26Related { get; set; }
        [DefaultValue("")]
        public String T27Description { get; set; }
        [DefaultValue(0)]
        public Byte T27Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T27Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T27Inuse { get; set; }
        /// <summary>
        /// Rates are not validated against each other or against any range. Two slots may hold the
        /// same rate, and a negative rate is stored as given.
        /// </summary>
        [DefaultValue(0)]
        public Double T27Rate { get; set; }
        [DefaultValue(0)]
        public Byte T27Related { get; set; }
        [DefaultValue("")]
        public String T28Description { get; set; }
        [DefaultValue(0)]
        public Byte T28Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T28Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T28Inuse { get; set; }
        [DefaultValue(0)]
        public Double T28Rate { get; set; }
        [DefaultValue(0)]
        public Byte T28Related { get; set; }
        [DefaultValue("")]
        public String T29Description { get; set; }
        [DefaultValue(0)]
        public Byte T29Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T29Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T29Inuse { get; set; }
        [DefaultValue(0)]
        public Double T29Rate { get; set; }
        [DefaultValue(0)]
        public Byte T29Related { get; set; }
        /// <summary>
        /// GetTaxRateEuropurchase(2) builds T2Europurchase, the Byte two lines below. A number
        /// typed as "02" is already 2 once parsed to an int, so it maps here too.
        /// </summary>
        [DefaultValue("")]
        public String T2Description { get; set; }
        [DefaultValue(0)]
        public Byte T2Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T2Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T2Inuse { get; set; }
        [DefaultValue(0)]
        public Double T2Rate { get; set; }
        [DefaultValue(0)]
        public Byte T2Related { get; set; }
        /// <summary>
        /// Thirty is the first index of this run. Slot 3 comes after T39, since text order puts T3
        /// after all the T3x names.
        /// </summary>
        [DefaultValue("")]
        public String T30Description { get; set; }
        [DefaultValue(0)]
        public Byte T30Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T30Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T30Inuse { get; set; }
        [DefaultValue(0)]
        public Double T30Rate { get; set; }
        [DefaultValue(0)]
        public Byte T30Related { get; set; }
        [DefaultValue("")]
        public String T31Description { get; set; }
        [DefaultValue(0)]
        public Byte T31Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T31Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T31Inuse { get; set; }
        [DefaultValue(0)]
        public Double T31Rate { get; set; }
        [DefaultValue(0)]
        public Byte T31Related { get; set; }
        [DefaultValue("")]
        public String T32Description { get; set; }
        [DefaultValue(0)]
        public Byte T32Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T32Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T32Inuse { get; set; }
        [DefaultValue(0)]
        public Double T32Rate { get; set; }
        [DefaultValue(0)]
        public Byte T32Related { get; set; }
        [DefaultValue("")]
        public String T33Description { get; set; }
        /// <summary>
        /// GetTaxRateEuropurchase(33) hands back this Byte under its own type. A caller widening it
        /// to int sees a value from 0 to 255.
        /// </summary>
        [DefaultValue(0)]
        public Byte T33Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T33Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T33Inuse { get; set; }
        [DefaultValue(0)]
        public Double T33Rate { get; set; }
        [DefaultValue(0)]
        public Byte T33Related { get; set; }
        [DefaultValue("")]
        public String T34Description { get; set; }
        [DefaultValue(0)]
        public Byte T34Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T34Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T34Inuse { get; set; }
        [DefaultValue(0)]
        public Double T34Rate { get; set; }
        [DefaultValue(0)]
        public Byte T34Related { get; set; }
        /// <summary>
        /// Reading a file that lacks a slot's elements leaves those properties at the values a
        /// fresh instance has. That is null for the description and 0 for the five numbers.
        /// </summary>
        [DefaultValue("")]
        public String T35Description { get; set; }
        [DefaultValue(0)]
        public Byte T35Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T35Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T35Inuse { get; set; }
        [DefaultValue(0)]
        public Double T35Rate { get; set; }
        [DefaultValue(0)]
        public Byte T35Related { get; set; }
        [DefaultValue("")]
        public String T36Description { get; set; }
        [DefaultValue(0)]
        public Byte T36Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T36Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T36Inuse { get; set; }
        [DefaultValue(0)]
        public Double T36Rate { get; set; }
        [DefaultValue(0)]
        public Byte T36Related { get; set; }
        [DefaultValue("")]
        public String T37Description { get; set; }
        [DefaultValue(0)]
        public Byte T37Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T37Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T37Inuse { get; set; }
        [DefaultValue(0)]
        public Double T37Rate { get; set; }
        [DefaultValue(0)]
        public Byte T37Related { get; set; }
        [DefaultValue("")]
        public String T38Description { get; set; }
        [DefaultValue(0)]
        public Byte T38Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T38Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T38Inuse { get; set; }
        [DefaultValue(0)]
        public Double T38Rate { get; set; }
        [DefaultValue(0)]
        public Byte T38Related { get; set; }
        [DefaultValue("")]
        public String T39Description { get; set; }
        [DefaultValue(0)]
        public Byte T39Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T39Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T39Inuse { get; set; }
        [DefaultValue(0)]
        public Double T39Rate { get; set; }
        [DefaultValue(0)]
        public Byte T39Related { get; set; }
        /// <summary>
        /// A description equal to the declared default is not written. Reading that output back
        /// therefore gives null, as a fresh instance has, rather than the default, so code
        /// comparing descriptions after an import should allow for either.
        /// </summary>
        [DefaultValue("")]
        public String T3Description { get; set; }
        [DefaultValue(0)]
        public Byte T3Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T3Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T3Inuse { get; set; }
        [DefaultValue(0)]
        public Double T3Rate { get; set; }
        [DefaultValue(0)]
        public Byte T3Related { get; set; }
        /// <summary>
        /// SetTaxRateDescription(40, value) sends the name T40Description to SetProperty. The name
        /// uses an upper-case T and the suffix exactly as spelled on these properties, so a change
        /// of case on either side breaks the link.
        /// </summary>
        [DefaultValue("")]
        public String T40Description { get; set; }
        [DefaultValue(0)]
        public Byte T40Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T40Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T40Inuse { get; set; }
        [DefaultValue(0)]
        public Double T40Rate { get; set; }
        [DefaultValue(0)]
        public Byte T40Related { get; set; }
        [DefaultValue("")]
        public String T41Description { get; set; }
        [DefaultValue(0)]
        public Byte T41Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T41Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T41Inuse { get; set; }
        [DefaultValue(0)]
        public Double T41Rate { get; set; }
        [DefaultValue(0)]
        public Byte T41Related { get; set; }
        [DefaultValue("")]
        public String T42Description { get; set; }
        [DefaultValue(0)]
        public Byte T42Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T42Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T42Inuse { get; set; }
        [DefaultValue(0)]
        public Double T42Rate { get; set; }
        [DefaultValue(0)]
        public Byte T42Related { get; set; }
        [DefaultValue("")]
        public String T43Description { get; set; }
        [DefaultValue(0)]
        public Byte T43Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T43Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T43Inuse { get; set; }
        /// <summary>
        /// Stored as Double, so a value such as 0.175 is held as the nearest binary fraction. Any
        /// rounding for display or comparison is left to callers.
        /// </summary>
        [DefaultValue(0)]
        public Double T43Rate { get; set; }
        [DefaultValue(0)]
        public Byte T43Related { get; set; }
        [DefaultValue("")]
        public String T44Description { get; set; }
        [DefaultValue(0)]
        public Byte T44Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T44Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T44Inuse { get; set; }
        [DefaultValue(0)]
        public Double T44Rate { get; set; }
        [DefaultValue(0)]
        public Byte T44Related { get; set; }
        [DefaultValue("")]
        public String T45Description { get; set; }
        [DefaultValue(0)]
        public Byte T45Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T45Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T45Inuse { get; set; }
        [DefaultValue(0)]
        public Double T45Rate { get; set; }
        [DefaultValue(0)]
        public Byte T45Related { get; set; }
        /// <summary>
        /// Descriptions have no length limit here. The string becomes the element text as given,
        /// apart from the serializer's escaping.
        /// </summary>
        [DefaultValue("")]
        public String T46Description { get; set; }
        [DefaultValue(0)]
        public Byte T46Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T46Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T46Inuse { get; set; }
        [DefaultValue(0)]
        public Double T46Rate { get; set; }
        [DefaultValue(0)]
        public Byte T46Related { get; set; }
        [DefaultValue("")]
        public String T47Description { get; set; }
        [DefaultValue(0)]
        public Byte T47Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T47Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T47Inuse { get; set; }
        [DefaultValue(0)]
        public Double T47Rate { get; set; }
        [DefaultValue(0)]
        public Byte T47Related { get; set; }
        [DefaultValue("")]
        public String T48Description { get; set; }
        [DefaultValue(0)]
        public Byte T48Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T48Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T48Inuse { get; set; }
        [DefaultValue(0)]
        public Double T48Rate { get; set; }
        [DefaultValue(0)]
        public Byte T48Related { get; set; }
        [DefaultValue("")]
        public String T49Description { get; set; }
        [DefaultValue(0)]
        public Byte T49Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T49Eurosale { get; set; }
        /// <summary>
        /// The InUse accessors build the suffix Inuse, so GetTaxRateInUse(49) names this property
        /// exactly.
        /// </summary>
        [DefaultValue(0)]
        public Byte T49Inuse { get; set; }
        [DefaultValue(0)]
        public Double T49Rate { get; set; }
        [DefaultValue(0)]
        public Byte T49Related { get; set; }
        /// <summary>
        /// Slot 4 closes the run that starts at T40. An index of 4 never reaches T40 to T49,
        /// because the name holds the full number.
        /// </summary>
        [DefaultValue("")]
        public String T4Description { get; set; }
        [DefaultValue(0)]
        public Byte T4Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T4Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T4Inuse { get; set; }
        [DefaultValue(0)]
        public Double T4Rate { get; set; }
        [DefaultValue(0)]
        public Byte T4Related { get; set; }
        /// <summary>
        /// Nothing in the class treats slots differently by number. Slot 50 is written, read and
        /// looked up exactly as slots 0 and 99 are.
        /// </summary>
        [DefaultValue("")]
        public String T50Description { get; set; }
        [DefaultValue(0)]
        public Byte T50Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T50Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T50Inuse { get; set; }
        [DefaultValue(0)]
        public Double T50Rate { get; set; }
        [DefaultValue(0)]
        public Byte T50Related { get; set; }
        [DefaultValue("")]
        public String T51Description { get; set; }
        [DefaultValue(0)]
        public Byte T51Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T51Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T51Inuse { get; set; }
        [DefaultValue(0)]
        public Double T51Rate { get; set; }
        [DefaultValue(0)]
        public Byte T51Related { get; set; }
        [DefaultValue("")]
        public String T52Description { get; set; }
        [DefaultValue(0)]
        public Byte T52Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T52Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T52Inuse { get; set; }
        [DefaultValue(0)]
        public Double T52Rate { get; set; }
        [DefaultValue(0)]
        public Byte T52Related { get; set; }
        [DefaultValue("")]
        public String T53Description { get; set; }
        [DefaultValue(0)]
        public Byte T53Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T53Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T53Inuse { get; set; }
        [DefaultValue(0)]
        public Double T53Rate { get; set; }
        [DefaultValue(0)]
        public Byte T53Related { get; set; }
        [DefaultValue("")]
        public String T54Description { get; set; }
        [DefaultValue(0)]
        public Byte T54Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T54Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T54Inuse { get; set; }
        /// <summary>
        /// Direct assignment to T54Rate and SetTaxRate(54, value) aim at the same property name.
        /// Where the number is fixed, the direct property lets the compiler check the name, and the
        /// indexed call does not.
        /// </summary>
        [DefaultValue(0)]
        public Double T54Rate { get; set; }
        [DefaultValue(0)]
        public Byte T54Related { get; set; }
        [DefaultValue("")]
        public String T55Description { get; set; }
        [DefaultValue(0)]
        public Byte T55Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T55Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T55Inuse { get; set; }
        [DefaultValue(0)]
        public Double T55Rate { get; set; }
        [DefaultValue(0)]
        public Byte T55Related { get; set; }
        /// <summary>
        /// A null description is allowed. It is not written as an element, and after a read it is
        /// still null.
        /// </summary>
        [DefaultValue("")]
        public String T56Description { get; set; }
        [DefaultValue(0)]
        public Byte T56Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T56Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T56Inuse { get; set; }
        [DefaultValue(0)]
        public Double T56Rate { get; set; }
        [DefaultValue(0)]
        public Byte T56Related { get; set; }
        [DefaultValue("")]
        public String T57Description { get; set; }
        [DefaultValue(0)]
        public Byte T57Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T57Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T57Inuse { get; set; }
        [DefaultValue(0)]
        public Double T57Rate { get; set; }
        [DefaultValue(0)]
        public Byte T57Related { get; set; }
        [DefaultValue("")]
        public String T58Description { get; set; }
        [DefaultValue(0)]
        public Byte T58Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T58Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T58Inuse { get; set; }
        [DefaultValue(0)]
        public Double T58Rate { get; set; }
        [DefaultValue(0)]
        public Byte T58Related { get; set; }
        [DefaultValue("")]
        public String T59Description { get; set; }
        [DefaultValue(0)]
        public Byte T59Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T59Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T59Inuse { get; set; }
        [DefaultValue(0)]
        public Double T59Rate { get; set; }
        [DefaultValue(0)]
        public Byte T59Related { get; set; }
        /// <summary>
        /// GetTaxRateEurosale(5) builds T5Eurosale, which is declared two lines below.
        /// </summary>
        [DefaultValue("")]
        public String T5Description { get; set; }
        [DefaultValue(0)]
        public Byte T5Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T5Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T5Inuse { get; set; }
        [DefaultValue(0)]
        public Double T5Rate { get; set; }
        [DefaultValue(0)]
        public Byte T5Related { get; set; }
        [DefaultValue("")]
        public String T60Description { get; set; }
        [DefaultValue(0)]
        public Byte T60Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T60Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T60Inuse { get; set; }
        [DefaultValue(0)]
        public Double T60Rate { get; set; }
        /// <summary>
        /// SetTaxRateRelated takes a Byte, so an int above 255 must be cast first. In an unchecked
        /// context that cast keeps only the low eight bits, so 300 becomes 44; in a checked context
        /// it throws an OverflowException.
        /// </summary>
        [DefaultValue(0)]
        public Byte T60Related { get; set; }
        [DefaultValue("")]
        public String T61Description { get; set; }
        [DefaultValue(0)]
        public Byte T61Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T61Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T61Inuse { get; set; }
        [DefaultValue(0)]
        public Double T61Rate { get; set; }
        [DefaultValue(0)]
        public Byte T61Related { get; set; }
        [DefaultValue("")]
        public String T62Description { get; set; }
        [DefaultValue(0)]
        public Byte T62Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T62Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T62Inuse { get; set; }
        [DefaultValue(0)]
        public Double T62Rate { get; set; }
        [DefaultValue(0)]
        public Byte T62Related { get; set; }
        [DefaultValue("")]
        public String T63Description { get; set; }
        [DefaultValue(0)]
        public Byte T63Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T63Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T63Inuse { get; set; }
        [DefaultValue(0)]
        public Double T63Rate { get; set; }
        [DefaultValue(0)]
        public Byte T63Related { get; set; }
        [DefaultValue("")]
        public String T64Description { get; set; }
        [DefaultValue(0)]
        public Byte T64Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T64Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T64Inuse { get; set; }
        [DefaultValue(0)]
        public Double T64Rate { get; set; }
        [DefaultValue(0)]
        public Byte T64Related { get; set; }
        [DefaultValue("")]
        public String T65Description { get; set; }
        [DefaultValue(0)]
        public Byte T65Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T65Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T65Inuse { get; set; }
        [DefaultValue(0)]
        public Double T65Rate { get; set; }
        [DefaultValue(0)]
        public Byte T65Related { get; set; }
        [DefaultValue("")]
        public String T66Description { get; set; }
        [DefaultValue(0)]
        public Byte T66Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T66Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T66Inuse { get; set; }
        [DefaultValue(0)]
        public Double T66Rate { get; set; }
        [DefaultValue(0)]
        public Byte T66Related { get; set; }
        [DefaultValue("")]
        public String T67Description { get; set; }
        [DefaultValue(0)]
        public Byte T67Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T67Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T67Inuse { get; set; }
        [DefaultValue(0)]
        public Double T67Rate { get; set; }
        [DefaultValue(0)]
        public Byte T67Related { get; set; }
        [DefaultValue("")]
        public String T68Description { get; set; }
        [DefaultValue(0)]
        public Byte T68Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T68Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T68Inuse { get; set; }
        [DefaultValue(0)]
        public Double T68Rate { get; set; }
        [DefaultValue(0)]
        public Byte T68Related { get; set; }
        [DefaultValue("")]
        public String T69Description { get; set; }
        [DefaultValue(0)]
        public Byte T69Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T69Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T69Inuse { get; set; }
        [DefaultValue(0)]
        public Double T69Rate { get; set; }
        [DefaultValue(0)]
        public Byte T69Related { get; set; }
        [DefaultValue("")]
        public String T6Description { get; set; }
        [DefaultValue(0)]
        public Byte T6Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T6Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T6Inuse { get; set; }
        [DefaultValue(0)]
        public Double T6Rate { get; set; }
        [DefaultValue(0)]
        public Byte T6Related { get; set; }
        /// <summary>
        /// The run from 70 to 79 is declared as one block, and slot 7 comes after T79.
        /// </summary>
        [DefaultValue("")]
        public String T70Description { get; set; }
        [DefaultValue(0)]
        public Byte T70Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T70Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T70Inuse { get; set; }
        [DefaultValue(0)]
        public Double T70Rate { get; set; }
        [DefaultValue(0)]
        public Byte T70Related { get; set; }
        [DefaultValue("")]
        public String T71Description { get; set; }
        [DefaultValue(0)]
        public Byte T71Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T71Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T71Inuse { get; set; }
        [DefaultValue(0)]
        public Double T71Rate { get; set; }
        [DefaultValue(0)]
        public Byte T71Related { get; set; }
        [DefaultValue("")]
        public String T72Description { get; set; }
        [DefaultValue(0)]
        public Byte T72Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T72Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T72Inuse { get; set; }
        [DefaultValue(0)]
        public Double T72Rate { get; set; }
        [DefaultValue(0)]
        public Byte T72Related { get; set; }
        [DefaultValue("")]
        public String T73Description { get; set; }
        [DefaultValue(0)]
        public Byte T73Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T73Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T73Inuse { get; set; }
        [DefaultValue(0)]
        public Double T73Rate { get; set; }
        [DefaultValue(0)]
        public Byte T73Related { get; set; }
        [DefaultValue("")]
        public String T74Description { get; set; }
        [DefaultValue(0)]
        public Byte T74Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T74Eurosale { get; set; }
        /// <summary>
        /// SetTaxRateInUse(74, value) targets this name. Slot 74's Rate and Description stay as
        /// they are whatever is stored here.
        /// </summary>
        [DefaultValue(0)]
        public Byte T74Inuse { get; set; }
        [DefaultValue(0)]
        public Double T74Rate { get; set; }
        [DefaultValue(0)]
        public Byte T74Related { get; set; }
        [DefaultValue("")]
        public String T75Description { get; set; }
        [DefaultValue(0)]
        public Byte T75Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T75Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T75Inuse { get; set; }
        [DefaultValue(0)]
        public Double T75Rate { get; set; }
        [DefaultValue(0)]
        public Byte T75Related { get; set; }
        [DefaultValue("")]
        public String T76Description { get; set; }
        [DefaultValue(0)]
        public Byte T76Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T76Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T76Inuse { get; set; }
        [DefaultValue(0)]
        public Double T76Rate { get; set; }
        [DefaultValue(0)]
        public Byte T76Related { get; set; }
        [DefaultValue("")]
        public String T77Description { get; set; }
        [DefaultValue(0)]
        public Byte T77Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T77Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T77Inuse { get; set; }
        [DefaultValue(0)]
        public Double T77Rate { get; set; }
        [DefaultValue(0)]
        public Byte T77Related { get; set; }
        [DefaultValue("")]
        public String T78Description { get; set; }
        [DefaultValue(0)]
        public Byte T78Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T78Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T78Inuse { get; set; }
        [DefaultValue(0)]
        public Double T78Rate { get; set; }
        [DefaultValue(0)]
        public Byte T78Related { get; set; }
        [DefaultValue("")]
        public String T79Description { get; set; }
        [DefaultValue(0)]
        public Byte T79Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T79Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T79Inuse { get; set; }
        [DefaultValue(0)]
        public Double T79Rate { get; set; }
        [DefaultValue(0)]
        public Byte T79Related { get; set; }
        /// <summary>
        /// GetTaxRate(7) builds T7Rate, a few lines below, and not T70Rate, which belongs to the
        /// run above.
        /// </summary>
        [DefaultValue("")]
        public String T7Description { get; set; }
        [DefaultValue(0)]
        public Byte T7Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T7Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T7Inuse { get; set; }
        [DefaultValue(0)]
        public Double T7Rate { get; set; }
        [DefaultValue(0)]
        public Byte T7Related { get; set; }
        [DefaultValue("")]
        public String T80Description { get; set; }
        [DefaultValue(0)]
        public Byte T80Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T80Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T80Inuse { get; set; }
        [DefaultValue(0)]
        public Double T80Rate { get; set; }
        [DefaultValue(0)]
        public Byte T80Related { get; set; }
        [DefaultValue("")]
        public String T81Description { get; set; }
        [DefaultValue(0)]
        public Byte T81Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T81Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T81Inuse { get; set; }
        /// <summary>
        /// Like every Rate, this Double can be read through GetTaxRate(81) or directly. Both use
        /// the name T81Rate.
        /// </summary>
        [DefaultValue(0)]
        public Double T81Rate { get; set; }
        [DefaultValue(0)]
        public Byte T81Related { get; set; }
        [DefaultValue("")]
        public String T82Description { get; set; }
        [DefaultValue(0)]
        public Byte T82Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T82Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T82Inuse { get; set; }
        [DefaultValue(0)]
        public Double T82Rate { get; set; }
        [DefaultValue(0)]
        public Byte T82Related { get; set; }
        [DefaultValue("")]
        public String T83Description { get; set; }
        [DefaultValue(0)]
        public Byte T83Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T83Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T83Inuse { get; set; }
        [DefaultValue(0)]
        public Double T83Rate { get; set; }
        [DefaultValue(0)]
        public Byte T83Related { get; set; }
        [DefaultValue("")]
        public String T84Description { get; set; }
        [DefaultValue(0)]
        public Byte T84Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T84Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T84Inuse { get; set; }
        [DefaultValue(0)]
        public Double T84Rate { get; set; }
        [DefaultValue(0)]
        public Byte T84Related { get; set; }
        [DefaultValue("")]
        public String T85Description { get; set; }
        [DefaultValue(0)]
        public Byte T85Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T85Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T85Inuse { get; set; }
        [DefaultValue(0)]
        public Double T85Rate { get; set; }
        [DefaultValue(0)]
        public Byte T85Related { get; set; }
        [DefaultValue("")]
        public String T86Description { get; set; }
        [DefaultValue(0)]
        public Byte T86Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T86Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T86Inuse { get; set; }
        [DefaultValue(0)]
        public Double T86Rate { get; set; }
        [DefaultValue(0)]
        public Byte T86Related { get; set; }
        [DefaultValue("")]
        public String T87Description { get; set; }
        [DefaultValue(0)]
        public Byte T87Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T87Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T87Inuse { get; set; }
        [DefaultValue(0)]
        public Double T87Rate { get; set; }
        [DefaultValue(0)]
        public Byte T87Related { get; set; }
        [DefaultValue("")]
        public String T88Description { get; set; }
        [DefaultValue(0)]
        public Byte T88Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T88Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T88Inuse { get; set; }
        /// <summary>
        /// A rate of 0 and an unset rate look the same once read, since a fresh instance also holds
        /// 0.
        /// </summary>
        [DefaultValue(0)]
        public Double T88Rate { get; set; }
        [DefaultValue(0)]
        public Byte T88Related { get; set; }
        [DefaultValue("")]
        public String T89Description { get; set; }
        [DefaultValue(0)]
        public Byte T89Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T89Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T89Inuse { get; set; }
        [DefaultValue(0)]
        public Double T89Rate { get; set; }
        [DefaultValue(0)]
        public Byte T89Related { get; set; }
        /// <summary>
        /// Slot 8 follows the run from 80 to 89 because T8 sorts after T89 as text.
        /// </summary>
        [DefaultValue("")]
        public String T8Description { get; set; }
        [DefaultValue(0)]
        public Byte T8Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T8Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T8Inuse { get; set; }
        [DefaultValue(0)]
        public Double T8Rate { get; set; }
        [DefaultValue(0)]
        public Byte T8Related { get; set; }
        /// <summary>
        /// The last two-digit run starts here. GetTaxRate(90) through GetTaxRate(99) reach these
        /// properties, and any larger index names nothing in this class.
        /// </summary>
        [DefaultValue("")]
        public String T90Description { get; set; }
        [DefaultValue(0)]
        public Byte T90Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T90Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T90Inuse { get; set; }
        [DefaultValue(0)]
        public Double T90Rate { get; set; }
        [DefaultValue(0)]
        public Byte T90Related { get; set; }
        [DefaultValue("")]
        public String T91Description { get; set; }
        [DefaultValue(0)]
        public Byte T91Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T91Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T91Inuse { get; set; }
        [DefaultValue(0)]
        public Double T91Rate { get; set; }
        [DefaultValue(0)]
        public Byte T91Related { get; set; }
        [DefaultValue("")]
        public String T92Description { get; set; }
        [DefaultValue(0)]
        public Byte T92Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T92Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T92Inuse { get; set; }
        [DefaultValue(0)]
        public Double T92Rate { get; set; }
        [DefaultValue(0)]
        public Byte T92Related { get; set; }
        [DefaultValue("")]
        public String T93Description { get; set; }
        [DefaultValue(0)]
        public Byte T93Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T93Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T93Inuse { get; set; }
        /// <summary>
        /// No ordering is kept between slots. T93Rate may be lower than T92Rate, or equal to it.
        /// </summary>
        [DefaultValue(0)]
        public Double T93Rate { get; set; }
        [DefaultValue(0)]
        public Byte T93Related { get; set; }
        [DefaultValue("")]
        public String T94Description { get; set; }
        [DefaultValue(0)]
        public Byte T94Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T94Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T94Inuse { get; set; }
        [DefaultValue(0)]
        public Double T94Rate { get; set; }
        [DefaultValue(0)]
        public Byte T94Related { get; set; }
        [DefaultValue("")]
        public String T95Description { get; set; }
        [DefaultValue(0)]
        public Byte T95Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T95Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T95Inuse { get; set; }
        [DefaultValue(0)]
        public Double T95Rate { get; set; }
        [DefaultValue(0)]
        public Byte T95Related { get; set; }
        [DefaultValue("")]
        public String T96Description { get; set; }
        [DefaultValue(0)]
        public Byte T96Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T96Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T96Inuse { get; set; }
        [DefaultValue(0)]
        public Double T96Rate { get; set; }
        [DefaultValue(0)]
        public Byte T96Related { get; set; }
        [DefaultValue("")]
        public String T97Description { get; set; }
        [DefaultValue(0)]
        public Byte T97Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T97Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T97Inuse { get; set; }
        [DefaultValue(0)]
        public Double T97Rate { get; set; }
        [DefaultValue(0)]
        public Byte T97Related { get; set; }
        [DefaultValue("")]
        public String T98Description { get; set; }
        [DefaultValue(0)]
        public Byte T98Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T98Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T98Inuse { get; set; }
        [DefaultValue(0)]
        public Double T98Rate { get; set; }
        [DefaultValue(0)]
        public Byte T98Related { get; set; }
        /// <summary>
        /// Slot 99 is the highest number with properties. A slot 100 would need six new properties,
        /// T100Description to T100Related, and the accessors would already build those names with
        /// no change.
        /// </summary>
        [DefaultValue("")]
        public String T99Description { get; set; }
        [DefaultValue(0)]
        public Byte T99Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T99Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T99Inuse { get; set; }
        [DefaultValue(0)]
        public Double T99Rate { get; set; }
        [DefaultValue(0)]
        public Byte T99Related { get; set; }
        /// <summary>
        /// Slot 9 is declared last of all the slots because T9 sorts after T99 as text. Index 9
        /// still builds T9Description and reaches it.
        /// </summary>
        [DefaultValue("")]
        public String T9Description { get; set; }
        [DefaultValue(0)]
        public Byte T9Europurchase { get; set; }
        [DefaultValue(0)]
        public Byte T9Eurosale { get; set; }
        [DefaultValue(0)]
        public Byte T9Inuse { get; set; }
        [DefaultValue(0)]
        public Double T9Rate { get; set; }
        /// <summary>
        /// The last per-slot member. Together with T0 to T98 this makes one hundred Related
        /// properties, one per slot.
        /// </summary>
        [DefaultValue(0)]
        public Byte T9Related { get; set; }
        /// <summary>
        /// Declared after the slot block, but handled like the Int32 members near the top. It is
        /// omitted while 0, left at 0 when absent on input, and never changed by this class.
        /// </summary>
        [DefaultValue(0)]
        public Int32 UniqueNo { get; set; }
        /// <summary>
        /// An independent Int32 like the other *No members. XmlSerializer ignores unknown elements
        /// by default, so renaming this property would leave it at 0 when reading files written
        /// under the old name.
        /// </summary>
        [DefaultValue(0)]
        public Int32 VatliabilityNo { get; set; }
    }
}
