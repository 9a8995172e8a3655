/*
 * Holds one imported transaction, a header plus its splits, read from XML and posted through an
 * SDO "TransactionPost" object. FromXml turns a "Transaction" element into an instance with one
 * shared serializer, and Add appends splits. Update copies the header and every split onto the
 * posting object, sums their net and tax, posts, and records a status entry on success.
 * OpenResources stores its manager in _rm, which ReleaseResources later receives.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using FenveTec;
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Xml.Serialization;
using StringExtensions = Sage.UK.ZALVADOR.S50.Migration.Common.StringExtensions;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
  [XmlRoot("Transaction")]
  public class S50ImpTransaction : S50Base
  {
    /// <summary>
    /// Created on the first FromXml call and reused for every later one.
    /// </summary>
    private static System.Xml.Serialization.XmlSerializer _serial;
    public S50ImpTransactionHeader Header = new S50ImpTransactionHeader();
    public List<S50ImpTransactionSplit> Splits = new List<S50ImpTransactionSplit>();
    private bool _disposed;

    protected override void Dispose(bool disposing)
    {
      if (!_disposed)
      {
      }
      _disposed = true;
      base.Dispose(disposing);
    }

    [XmlAttribute]
    public int Id { get; set; }

    [XmlAttribute]
    public string TypeID { get; set; }

    [XmlAttribute]
    public string ExpRef { get; set; }

    public static S50ImpTransaction FromXml(ref System.Xml.XmlReader reader)
    {
      // Gives null when the reader is not on a Transaction element, leaving the reader where it
      // was.
      if (reader.Name != "Transaction")
        return null;

      if (_serial == null)
        _serial = new XmlSerializer(typeof(S50ImpTransaction));

      return _serial.Deserialize(reader) as S50ImpTransaction;
    }


    #region Resources

    /// <summary>
    /// A fresh array on each read, passed by OpenResources together with _rm.
    /// </summary>
    public static string[] FileResources => new[] { "ControlData", "NominalIndex", "BankIndex", "NominalData", "BankData", "HeaderData", "Category", "DepartmentData", "CurrencyData", "SplitData" };

    public static bool OpenResources()
    {
      return OpenResources(out _rm, FileResources);
    }

    public static bool ReleaseResources()
    {
      return ReleaseResources(_rm);
    }
    private static SDOFileResourceManager _rm;

    #endregion Resources


    public S50ImpTransactionSplit Add()
    {
      Splits.Add(new S50ImpTransactionSplit());

      // Hands back the split just appended, at index Count - 1, so the caller can fill in its
      // fields.
      return Splits[Splits.Count - 1];
    }


    public bool Update()
    {
      var tran = (TransactionPost)SDO.CreateObject("TransactionPost");

      SDOHelper.Write(tran.Header, "ACCOUNT_REF", Header.AccountRef);
      SDOHelper.Write(tran.Header, "DATE", Header.Date);
      SDOHelper.Write(tran.Header, "POSTED_DATE", Header.PostedDate);
      SDOHelper.Write(tran.Header, "OPENING_BALANCE_TRANS", Header.OpeningBalanceTrans);
      SDOHelper.Write(tran.Header, "DETAILS", Header.Details.Truncate(60));
      SDOHelper.Write(tran.Header, "INV_REF", Header.InvRef);
      SDOHelper.Write(tran.Header, "TYPE", Header.Type);
      SDOHelper.Write(tran.Header, "BANK_CODE", Header.BankCode);
      SDOHelper.Write(tran.Header, "BANK_FLAG", Header.BankFlag);
      SDOHelper.Write(tran.Header, "FOREIGN_RATE", Header.ForeignRate);
      SDOHelper.Write(tran.Header, "CURRENCY", Header.Currency);

      // Totals gather over all splits for the status log; net 100 and 50 with tax 20 and 10 give
      // 150 + 30 = 180.
      var netTotal = 0.00d;
      var taxTotal = 0.00d;

      foreach (var sp in Splits)
      {
        SplitData split = tran.Items.Add;
        netTotal = (netTotal + sp.NetAmount);
        taxTotal = (taxTotal + sp.TaxAmount);
        SDOHelper.Write(split, "TYPE", sp.Type);
        SDOHelper.Write(split, "NOMINAL_CODE", sp.NominalCode);
        SDOHelper.Write(split, "DEPT_NUMBER", sp.DeptNumber);
        SDOHelper.Write(split, "TAX_CODE", sp.TaxCode);
        SDOHelper.Write(split, "NET_AMOUNT", sp.NetAmount);
        SDOHelper.Write(split, "TAX_AMOUNT", sp.TaxAmount);
        SDOHelper.Write(split, "DATE", sp.Date);
        SDOHelper.Write(split, "DETAILS", sp.Details.Truncate(60));
        SDOHelper.Write(split, "BANK_FLAG", sp.BankFlag);
        SDOHelper.Write(split, "INTERNAL_REF", sp.InternalRef);
        SDOHelper.Write(split, "FOREIGN_NET_AMOUNT", sp.ForeignNetAmount);
        SDOHelper.Write(split, "FOREIGN_TAX_AMOUNT", sp.ForeignTaxAmount);
      }

      // The posting result both decides the logging below and is returned to the caller.
      var posted = tran.Update();
      if (posted)
      {
        // Only a successful post is logged, with the gross amount of net plus tax.
        LogTransactionStatusItem(Header, netTotal + taxTotal);
      }
      // Runs whether or not the post succeeded, so the COM object is released either way.
      if (Marshal.IsComObject(tran)) Marshal.FinalReleaseComObject(tran);
      tran = null;
      return posted;
    }

    private string TransactionType(S50TransType type)
    {
      // Strips "sdo" from the enum member name, so a member named sdoABC becomes ABC.
      return type.ToString().Replace("sdo", "");
    }

    private void LogTransactionStatusItem(S50ImpTransactionHeader header, double amount)
    {
      // The key joins the details and Id, so a later entry with the same details and Id replaces
      // the earlier one.
      Status.TargetOutstandingTransactions[$"{Header.Details} Trx:{Id}"] =
          new TransactionStatusItem(Id.ToStr(), ExpRef, TransactionType((S50TransType)Header.Type), Header.Details, (decimal) amount);

    }

  }
}
