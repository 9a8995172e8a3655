/*
 * Wraps one "CurrencyData" record so it can be read or written by record number and exchanged as
 * XML attributes. The constructor creates the underlying record through the base class, and most
 * properties get or set that record's fields by key, so XML deserialization writes values straight
 * into the record. OpenResources keeps its resource manager in a static field shared by all
 * instances, and ReleaseResources hands that same manager back.
 */
using System;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration;
using System.Xml;
using System.Xml.Serialization;
using Sage.UK.ZALVADOR.S50.Migration.Common;
namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
	[XmlRoot("CurrencyData")]
	public class S50Currency : S50FileBase
	{
		/// <summary>
		/// Record object cast from the base factory; Read, Write and Count all delegate to it.
		/// </summary>
		private readonly FenveTec.CurrencyData _object;
		private bool _disposed = false;
		/// <summary>
		/// Static, so one manager serves every instance; filled through the out parameter in
		/// OpenResources.
		/// </summary>
		private static SDOFileResourceManager _rm;
		protected override void Dispose(bool disposing)
		{
			_disposed = true;
			// call the base class
			base.Dispose(disposing);
		}
		/// <summary>
		/// Runs the generic XMLBase deserializer typed to S50Currency on the caller's reader,
		/// passed by reference.
		/// </summary>
		public static S50Currency FromXml(ref XmlReader reader)
		{
			return new Sage.UK.ZALVADOR.S50.Migration.Common.XMLBase().FromXml<S50Currency>(ref reader);

		}
		public S50Currency()
		{

			_object = (FenveTec.CurrencyData)CreateFileBaseObject("CurrencyData");
		}
		#region Common Elements
		public static string[] FileResources
		{
			get
			{
				// A new array is built on each call, so a caller changing it cannot alter what
				// later calls return.
				var theFileResources = new string[]
				{
					"CurrencyData"
				};
				return theFileResources;
			}
		}
		public static bool OpenResources()
		{
			return OpenResources(out _rm, FileResources);
		}
		public static bool ReleaseResources()
		{
			return ReleaseResources(_rm);
		}
		public bool Read(int lRecNo)
		{
			return _object.Read(lRecNo);
		}
		public bool Write(int lRecNo)
		{
			return _object.Write(lRecNo);
		}
		public int Count
		{
			get
			{
				return _object.Count();
			}
		}
		[XmlAttribute]
		public int Id
		{
			get;
			set;
		}

		/// <summary>
		/// Kept out of the XML, unlike Id and the attribute properties below.
		/// </summary>
		[XmlIgnore]
		public string ExpRef { get; set; }
		#endregion

		#region Dynamic elements
		/// <summary>
		/// BooleanElement
		/// </summary>
		[XmlAttribute]
		public string IsBaseCurrency { get; set; }
		/// <summary>
		/// StringElement
		/// </summary>
		[XmlAttribute]
		public string Code
		{
			// Unlike IsBaseCurrency, a plain auto-property, this and the following properties read
			// the record's field by key and cast the result.
			get
			{
				return (string)GetField("CODE");
			}

			set
			{
				SetField("CODE", value);
			}
		}

		/// <summary>
		/// CharElement
		/// </summary>
		[XmlAttribute]
		public string EmuMember
		{
			get
			{
				return (string)GetField("EMU_MEMBER");
			}

			set
			{
				SetField("EMU_MEMBER", value);
			}
		}

		/// <summary>
		/// AmountElement
		/// </summary>
		[XmlAttribute]
		public string ExchangeRate
		{
			get
			{
				return (string)GetField("EXCHANGE_RATE");
			}

			set
			{
				SetField("EXCHANGE_RATE", value);
			}
		}

		/// <summary>
		/// CharElement
		/// </summary>
		[XmlAttribute]
		public string Locked
		{
			get
			{
				return (string)GetField("LOCKED");
			}

			set
			{
				SetField("LOCKED", value);
			}
		}

		/// <summary>
		/// StringElement
		/// </summary>
		[XmlAttribute]
		public string MajorUnit
		{
			get
			{
				return (string)GetField("MAJOR_UNIT");
			}

			set
			{
				SetField("MAJOR_UNIT", value);
			}
		}

		/// <summary>
		/// StringElement
		/// </summary>
		[XmlAttribute]
		public string MinorUnit
		{
			get
			{
				return (string)GetField("MINOR_UNIT");
			}

			set
			{
				SetField("MINOR_UNIT", value);
			}
		}

		/// <summary>
		/// StringElement
		/// </summary>
		[XmlAttribute]
		public string Name
		{
			get
			{
				return (string)GetField("NAME");
			}

			set
			{
				SetField("NAME", value);
			}
		}

		/// <summary>
		/// StringElement
		/// </summary>
		[XmlAttribute]
		public string Symbol
		{
			get
			{
				return (string)GetField("SYMBOL");
			}

			set
			{
				SetField("SYMBOL", value);
			}
		}

		/// <summary>
		/// DateElement
		/// </summary>		
		public DateTime RecordCreateDate
		{
			get
			{
				// Unboxing cast: a null or non-DateTime field value throws. With no XmlAttribute,
				// this and the two properties below serialize as child elements.
				return (DateTime)GetField("RECORD_CREATE_DATE");
			}

			set
			{
				SetField("RECORD_CREATE_DATE", value);
			}
		}

		/// <summary>
		/// ShortElement
		/// </summary>		
		public short RecordDeleted
		{
			get
			{
				// The stored value must be boxed as exactly short, or the cast throws.
				return (short)GetField("RECORD_DELETED");
			}

			set
			{
				SetField("RECORD_DELETED", value);
			}
		}

		/// <summary>
		/// DateElement
		/// </summary>		
		public DateTime RecordModifyDate
		{
			get
			{
				return (DateTime)GetField("RECORD_MODIFY_DATE");
			}

			set
			{
				SetField("RECORD_MODIFY_DATE", value);
			}
		}

		#endregion
	}
}
