// Stand-in for the record and file objects of the UK accounts product's data-objects type library
// (FenveTec), created by WorkSpace.CreateObject(name): each works on the records of its own kind,
// kept in <Kind>.xml in the company data folder.
namespace FenveTec
{
    // Record objects (AddNew / Edit / Update, Move..., Find).
    public class SalesRecord : SDORecord { }
    public class PurchaseRecord : SDORecord { }
    public class NominalRecord : SDORecord { }
    public class BankRecord : SDORecord { }
    public class StockRecord : SDORecord { }
    public class AssetRecord : SDORecord { }
    public class PriceListRecord : SDORecord { }
    public class PriceRecord : SDORecord { }
    public class SalesDeliveryRecord : SDORecord { }
    public class PurchaseDeliveryRecord : SDORecord { }

    // File objects (Read / Write by record number).
    public class SetupData : SDOFile { }
    public class ControlData : SDOFile { }
    public class Category : SDOFile { }
    public class StockCategory : SDOFile { }
    public class CurrencyData : SDOFile { }
    public class DepartmentData : SDOFile { }

    /// <summary>
    /// Stock transactions; unlike the other files its record count is a property.
    /// </summary>
    public class StockTran : SDOFile
    {
        public new int Count => base.Count();
    }

    /// <summary>
    /// The submission settings of the company: one record.
    /// </summary>
    public class ESubmissionSetting : SDOFile
    {
        public bool Load()
        {
            return Read(1);
        }

        public bool Update()
        {
            return Write(1);
        }
    }
}
