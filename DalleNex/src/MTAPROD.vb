''' <summary>
''' Wraps ProductTable behind IMTAPROD. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTAPROD : Implements IMTAPROD
    ''' <summary>
    ''' The table object behind every file operation in this class. Each key write, Find, Update,
    ''' Insert and Zap goes to it, and Record is always taken from its CurrentRecord.
    ''' </summary>
    Dim DataFile As ProductTable
    ''' <summary>
    ''' Every property below reads and writes this object directly, so setting a property changes
    ''' only the record in memory. Nothing reaches the file until Update or Insert is called.
    ''' Because Open, Find and Insert replace this reference, values set before those calls may not
    ''' be what the properties return afterwards.
    ''' </summary>
    Friend Record As ProductRecord
    ''' <summary>
    ''' Builds a table that has not been opened and binds Record to its current record, so fields
    ''' can be filled in before Open is ever called.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New ProductTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            ' Any failure in creating the table or reading its current record propagates to the
            ' caller, so no instance exists with Record unset.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each scalar property from here on passes straight through to the field of the same name on
    ''' Record. There is no validation, trimming or conversion here, so any length or range limit is
    ''' whatever ProductRecord applies.
    ''' </summary>
    Public Property sCategory() As String Implements IMTAPROD.sCategory
        Get
            sCategory = Record.sCategory
        End Get
        Set(ByVal Value As String)
            Record.sCategory = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAPROD.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAPROD.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAPROD.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property sDiscontinued() As String Implements IMTAPROD.sDiscontinued
        Get
            sDiscontinued = Record.sDiscontinued
        End Get
        Set(ByVal Value As String)
            Record.sDiscontinued = Value
        End Set
    End Property
    Public Property iLastLead() As Short Implements IMTAPROD.iLastLead
        Get
            iLastLead = Record.iLastLead
        End Get
        Set(ByVal Value As Short)
            Record.iLastLead = Value
        End Set
    End Property
    Public Property iAvgLead() As Short Implements IMTAPROD.iAvgLead
        Get
            iAvgLead = Record.iAvgLead
        End Get
        Set(ByVal Value As Short)
            Record.iAvgLead = Value
        End Set
    End Property
    Public Property iTimeAvgCalc() As Short Implements IMTAPROD.iTimeAvgCalc
        Get
            iTimeAvgCalc = Record.iTimeAvgCalc
        End Get
        Set(ByVal Value As Short)
            Record.iTimeAvgCalc = Value
        End Set
    End Property
    Public Property iVATRate() As Short Implements IMTAPROD.iVATRate
        Get
            iVATRate = Record.iVATRate
        End Get
        Set(ByVal Value As Short)
            Record.iVATRate = Value
        End Set
    End Property
    Public Property sGS() As String Implements IMTAPROD.sGS
        Get
            sGS = Record.sGS
        End Get
        Set(ByVal Value As String)
            Record.sGS = Value
        End Set
    End Property
    Public Property sSerialNo() As String Implements IMTAPROD.sSerialNo
        Get
            sSerialNo = Record.sSerialNo
        End Get
        Set(ByVal Value As String)
            Record.sSerialNo = Value
        End Set
    End Property
    Public Property cStdCost() As Decimal Implements IMTAPROD.cStdCost
        Get
            cStdCost = Record.cStdCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cStdCost = Value
        End Set
    End Property
    Public Property cAvgCost() As Decimal Implements IMTAPROD.cAvgCost
        Get
            cAvgCost = Record.cAvgCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cAvgCost = Value
        End Set
    End Property
    Public Property cLastCost() As Decimal Implements IMTAPROD.cLastCost
        Get
            cLastCost = Record.cLastCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cLastCost = Value
        End Set
    End Property
    Public Property cRetailPrice() As Decimal Implements IMTAPROD.cRetailPrice
        Get
            cRetailPrice = Record.cRetailPrice
        End Get
        Set(ByVal Value As Decimal)
            Record.cRetailPrice = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed properties hand x to Record unchanged and check no bounds here, so the valid range
    ''' of x comes from ProductRecord. The same holds for cQtyPrice, sngQtyBreak, lSalesAcc,
    ''' iSalesAccPerc and sSalesDep.
    ''' </summary>
    Public Property sngStdDiscPerc(ByVal x As Integer) As Single Implements IMTAPROD.sngStdDiscPerc
        Get
            sngStdDiscPerc = Record.sngStdDiscPerc(x)
        End Get
        Set(ByVal Value As Single)
            Record.sngStdDiscPerc(x) = Value
        End Set
    End Property
    Public Property cQtyPrice(ByVal x As Integer) As Decimal Implements IMTAPROD.cQtyPrice
        Get
            cQtyPrice = Record.cQtyPrice(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cQtyPrice(x) = Value
        End Set
    End Property
    Public Property sngQtyBreak(ByVal x As Integer) As Single Implements IMTAPROD.sngQtyBreak
        Get
            sngQtyBreak = Record.sngQtyBreak(x)
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyBreak(x) = Value
        End Set
    End Property
    Public Property sngQtyInStock() As Single Implements IMTAPROD.sngQtyInStock
        Get
            sngQtyInStock = Record.sngQtyInStock
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyInStock = Value
        End Set
    End Property
    Public Property sngQtyOnSO() As Single Implements IMTAPROD.sngQtyOnSO
        Get
            sngQtyOnSO = Record.sngQtyOnSO
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyOnSO = Value
        End Set
    End Property
    Public Property sngQtyOnPO() As Single Implements IMTAPROD.sngQtyOnPO
        Get
            sngQtyOnPO = Record.sngQtyOnPO
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyOnPO = Value
        End Set
    End Property
    Public Property sngQtyOnBO() As Single Implements IMTAPROD.sngQtyOnBO
        Get
            sngQtyOnBO = Record.sngQtyOnBO
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyOnBO = Value
        End Set
    End Property
    Public Property sngQtyAvail() As Single Implements IMTAPROD.sngQtyAvail
        Get
            sngQtyAvail = Record.sngQtyAvail
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyAvail = Value
        End Set
    End Property
    Public Property sngQtyOnDisplay() As Single Implements IMTAPROD.sngQtyOnDisplay
        Get
            sngQtyOnDisplay = Record.sngQtyOnDisplay
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyOnDisplay = Value
        End Set
    End Property
    Public Property sngQtyInQuarantine() As Single Implements IMTAPROD.sngQtyInQuarantine
        Get
            sngQtyInQuarantine = Record.sngQtyInQuarantine
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyInQuarantine = Value
        End Set
    End Property
    ''' <summary>
    ''' Fields whose names start with d are typed Integer, not Date, and this wrapper passes the
    ''' stored number through without converting it.
    ''' </summary>
    Public Property dLastSale() As Integer Implements IMTAPROD.dLastSale
        Get
            dLastSale = Record.dLastSale
        End Get
        Set(ByVal Value As Integer)
            Record.dLastSale = Value
        End Set
    End Property
    Public Property dLastReceipt() As Integer Implements IMTAPROD.dLastReceipt
        Get
            dLastReceipt = Record.dLastReceipt
        End Get
        Set(ByVal Value As Integer)
            Record.dLastReceipt = Value
        End Set
    End Property
    Public Property dLastPurch() As Integer Implements IMTAPROD.dLastPurch
        Get
            dLastPurch = Record.dLastPurch
        End Get
        Set(ByVal Value As Integer)
            Record.dLastPurch = Value
        End Set
    End Property
    Public Property lLastPONum() As Integer Implements IMTAPROD.lLastPONum
        Get
            lLastPONum = Record.lLastPONum
        End Get
        Set(ByVal Value As Integer)
            Record.lLastPONum = Value
        End Set
    End Property
    Public Property dExpires() As Integer Implements IMTAPROD.dExpires
        Get
            dExpires = Record.dExpires
        End Get
        Set(ByVal Value As Integer)
            Record.dExpires = Value
        End Set
    End Property
    Public Property sBinNo() As String Implements IMTAPROD.sBinNo
        Get
            sBinNo = Record.sBinNo
        End Get
        Set(ByVal Value As String)
            Record.sBinNo = Value
        End Set
    End Property
    Public Property sSuppCode() As String Implements IMTAPROD.sSuppCode
        Get
            sSuppCode = Record.sSuppCode
        End Get
        Set(ByVal Value As String)
            Record.sSuppCode = Value
        End Set
    End Property
    Public Property sSuppProdCode() As String Implements IMTAPROD.sSuppProdCode
        Get
            sSuppProdCode = Record.sSuppProdCode
        End Get
        Set(ByVal Value As String)
            Record.sSuppProdCode = Value
        End Set
    End Property
    Public Property sSuppProdDesc() As String Implements IMTAPROD.sSuppProdDesc
        Get
            sSuppProdDesc = Record.sSuppProdDesc
        End Get
        Set(ByVal Value As String)
            Record.sSuppProdDesc = Value
        End Set
    End Property
    Public Property sngSuppMinOrdQty() As Single Implements IMTAPROD.sngSuppMinOrdQty
        Get
            sngSuppMinOrdQty = Record.sngSuppMinOrdQty
        End Get
        Set(ByVal Value As Single)
            Record.sngSuppMinOrdQty = Value
        End Set
    End Property
    Public Property sAlternateProductCode() As String Implements IMTAPROD.sAlternateProductCode
        Get
            sAlternateProductCode = Record.sAlternateProductCode
        End Get
        Set(ByVal Value As String)
            Record.sAlternateProductCode = Value
        End Set
    End Property
    Public Property sUnitType() As String Implements IMTAPROD.sUnitType
        Get
            sUnitType = Record.sUnitType
        End Get
        Set(ByVal Value As String)
            Record.sUnitType = Value
        End Set
    End Property
    Public Property sUnitWeightDesc() As String Implements IMTAPROD.sUnitWeightDesc
        Get
            sUnitWeightDesc = Record.sUnitWeightDesc
        End Get
        Set(ByVal Value As String)
            Record.sUnitWeightDesc = Value
        End Set
    End Property
    Public Property sngUnitQty() As Single Implements IMTAPROD.sngUnitQty
        Get
            sngUnitQty = Record.sngUnitQty
        End Get
        Set(ByVal Value As Single)
            Record.sngUnitQty = Value
        End Set
    End Property
    Public Property sngUnitWeight() As Single Implements IMTAPROD.sngUnitWeight
        Get
            sngUnitWeight = Record.sngUnitWeight
        End Get
        Set(ByVal Value As Single)
            Record.sngUnitWeight = Value
        End Set
    End Property
    Public Property sISCommCode() As String Implements IMTAPROD.sISCommCode
        Get
            sISCommCode = Record.sISCommCode
        End Get
        Set(ByVal Value As String)
            Record.sISCommCode = Value
        End Set
    End Property
    Public Property sngISSuppUnits() As Single Implements IMTAPROD.sngISSuppUnits
        Get
            sngISSuppUnits = Record.sngISSuppUnits
        End Get
        Set(ByVal Value As Single)
            Record.sngISSuppUnits = Value
        End Set
    End Property
    Public Property sngReOrdLvl() As Single Implements IMTAPROD.sngReOrdLvl
        Get
            sngReOrdLvl = Record.sngReOrdLvl
        End Get
        Set(ByVal Value As Single)
            Record.sngReOrdLvl = Value
        End Set
    End Property
    Public Property sngReOrdQty() As Single Implements IMTAPROD.sngReOrdQty
        Get
            sngReOrdQty = Record.sngReOrdQty
        End Get
        Set(ByVal Value As Single)
            Record.sngReOrdQty = Value
        End Set
    End Property
    Public Property sANACode() As String Implements IMTAPROD.sANACode
        Get
            sANACode = Record.sANACode
        End Get
        Set(ByVal Value As String)
            Record.sANACode = Value
        End Set
    End Property
    Public Property lSalesAcc(ByVal x As Integer) As Integer Implements IMTAPROD.lSalesAcc
        Get
            lSalesAcc = Record.lSalesAcc(x)
        End Get
        Set(ByVal Value As Integer)
            Record.lSalesAcc(x) = Value
        End Set
    End Property
    Public Property iSalesAccPerc(ByVal x As Integer) As Short Implements IMTAPROD.iSalesAccPerc
        Get
            iSalesAccPerc = Record.iSalesAccPerc(x)
        End Get
        Set(ByVal Value As Short)
            Record.iSalesAccPerc(x) = Value
        End Set
    End Property
    Public Property sFreeSpace1() As String Implements IMTAPROD.sFreeSpace1
        Get
            sFreeSpace1 = Record.sFreeSpace1
        End Get
        Set(ByVal Value As String)
            Record.sFreeSpace1 = Value
        End Set
    End Property
    Public Property lCostAcc() As Integer Implements IMTAPROD.lCostAcc
        Get
            lCostAcc = Record.lCostAcc
        End Get
        Set(ByVal Value As Integer)
            Record.lCostAcc = Value
        End Set
    End Property
    Public Property lStockAcc() As Integer Implements IMTAPROD.lStockAcc
        Get
            lStockAcc = Record.lStockAcc
        End Get
        Set(ByVal Value As Integer)
            Record.lStockAcc = Value
        End Set
    End Property
    Public Property sSalesDep(ByVal x As Integer) As String Implements IMTAPROD.sSalesDep
        Get
            sSalesDep = Record.sSalesDep(x)
        End Get
        Set(ByVal Value As String)
            Record.sSalesDep(x) = Value
        End Set
    End Property
    Public Property sCostDep() As String Implements IMTAPROD.sCostDep
        Get
            sCostDep = Record.sCostDep
        End Get
        Set(ByVal Value As String)
            Record.sCostDep = Value
        End Set
    End Property
    Public Property sStockDep() As String Implements IMTAPROD.sStockDep
        Get
            sStockDep = Record.sStockDep
        End Get
        Set(ByVal Value As String)
            Record.sStockDep = Value
        End Set
    End Property
    Public Property sOrigin() As String Implements IMTAPROD.sOrigin
        Get
            sOrigin = Record.sOrigin
        End Get
        Set(ByVal Value As String)
            Record.sOrigin = Value
        End Set
    End Property
    Public Property sCommission() As String Implements IMTAPROD.sCommission
        Get
            sCommission = Record.sCommission
        End Get
        Set(ByVal Value As String)
            Record.sCommission = Value
        End Set
    End Property
    Public Property sIsRCSLItem() As String Implements IMTAPROD.sIsRCSLItem
        Get
            sIsRCSLItem = Record.sIsRCSLItem
        End Get
        Set(ByVal Value As String)
            Record.sIsRCSLItem = Value
        End Set
    End Property
    Public Property dLstStTakeDate() As Integer Implements IMTAPROD.dLstStTakeDate
        Get
            dLstStTakeDate = Record.dLstStTakeDate
        End Get
        Set(ByVal Value As Integer)
            Record.dLstStTakeDate = Value
        End Set
    End Property
    Public Property sLstStTakeBy() As String Implements IMTAPROD.sLstStTakeBy
        Get
            sLstStTakeBy = Record.sLstStTakeBy
        End Get
        Set(ByVal Value As String)
            Record.sLstStTakeBy = Value
        End Set
    End Property
    Public Property sIncSSDReport() As String Implements IMTAPROD.sIncSSDReport
        Get
            sIncSSDReport = Record.sIncSSDReport
        End Get
        Set(ByVal Value As String)
            Record.sIncSSDReport = Value
        End Set
    End Property
    ''' <summary>
    ''' The per-period figures take a year and a period and forward both to Record unchanged. Which
    ''' combinations are valid is decided by ProductRecord and the two enum types, not by this
    ''' class.
    ''' </summary>
    Public Property sngQtyIn(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single Implements IMTAPROD.sngQtyIn
        Get
            sngQtyIn = Record.sngQtyIn(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyIn(Year, Period) = Value
        End Set
    End Property
    Public Property sngQtyOut(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single Implements IMTAPROD.sngQtyOut
        Get
            sngQtyOut = Record.sngQtyOut(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyOut(Year, Period) = Value
        End Set
    End Property
    Public Property sngQtySold(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single Implements IMTAPROD.sngQtySold
        Get
            sngQtySold = Record.sngQtySold(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Record.sngQtySold(Year, Period) = Value
        End Set
    End Property
    Public Property cSales(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTAPROD.cSales
        Get
            cSales = Record.cSales(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cSales(Year, Period) = Value
        End Set
    End Property
    Public Property cCost(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTAPROD.cCost
        Get
            cCost = Record.cCost(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cCost(Year, Period) = Value
        End Set
    End Property
    Public Property cPurch(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTAPROD.cPurch
        Get
            cPurch = Record.cPurch(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cPurch(Year, Period) = Value
        End Set
    End Property
    Public Property cValIn(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTAPROD.cValIn
        Get
            cValIn = Record.cValIn(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cValIn(Year, Period) = Value
        End Set
    End Property
    Public Property cValOut(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTAPROD.cValOut
        Get
            cValOut = Record.cValOut(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cValOut(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' The year-to-date fields are stored separately, and nothing here sums the per-period values.
    ''' Setting sngQtyIn for a period therefore leaves sngYTDQtyIn as it was unless the caller sets
    ''' it as well.
    ''' </summary>
    Public Property sngYTDQtyIn() As Single Implements IMTAPROD.sngYTDQtyIn
        Get
            sngYTDQtyIn = Record.sngYTDQtyIn
        End Get
        Set(ByVal Value As Single)
            Record.sngYTDQtyIn = Value
        End Set
    End Property
    Public Property sngYTDQtyOut() As Single Implements IMTAPROD.sngYTDQtyOut
        Get
            sngYTDQtyOut = Record.sngYTDQtyOut
        End Get
        Set(ByVal Value As Single)
            Record.sngYTDQtyOut = Value
        End Set
    End Property
    Public Property sngYTDQtySold() As Single Implements IMTAPROD.sngYTDQtySold
        Get
            sngYTDQtySold = Record.sngYTDQtySold
        End Get
        Set(ByVal Value As Single)
            Record.sngYTDQtySold = Value
        End Set
    End Property
    Public Property cYTDSales() As Decimal Implements IMTAPROD.cYTDSales
        Get
            cYTDSales = Record.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDSales = Value
        End Set
    End Property
    Public Property cYTDCost() As Decimal Implements IMTAPROD.cYTDCost
        Get
            cYTDCost = Record.cYTDCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDCost = Value
        End Set
    End Property
    Public Property cYTDPurch() As Decimal Implements IMTAPROD.cYTDPurch
        Get
            cYTDPurch = Record.cYTDPurch
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDPurch = Value
        End Set
    End Property
    Public Property cYTDValIn() As Decimal Implements IMTAPROD.cYTDValIn
        Get
            cYTDValIn = Record.cYTDValIn
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDValIn = Value
        End Set
    End Property
    Public Property cYTDValOut() As Decimal Implements IMTAPROD.cYTDValOut
        Get
            cYTDValOut = Record.cYTDValOut
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDValOut = Value
        End Set
    End Property
    Public Property sImagePath() As String Implements IMTAPROD.sImagePath
        Get
            sImagePath = Record.sImagePath
        End Get
        Set(ByVal Value As String)
            Record.sImagePath = Value
        End Set
    End Property
    Public Property sUNSPSCNumber() As String Implements IMTAPROD.sUNSPSCNumber
        Get
            sUNSPSCNumber = Record.sUNSPSCNumber
        End Get
        Set(ByVal Value As String)
            Record.sUNSPSCNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' This same field is the value matched by key 7, through SearchByKey7, SearchByUniqueID and
    ''' PopulateKey7.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAPROD.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when DataFile.Length equals what Record.GetPosition returns, so a
    ''' difference in either direction fails. For example, 512 against 512 gives True, while 512
    ''' against 510 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPROD.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' This class keeps no error state of its own. After Open, a Find or Insert returns False, this
    ''' is the only way to read the table's error code.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAPROD.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' Builds a second wrapper with its own unopened ProductTable, then copies this record's buffer
    ''' contents into it.
    ''' </summary>
    Public Function Clone() As IMTAPROD Implements IMTAPROD.Clone
        Dim cloned As New MTAPROD
        ' Values move by CopyFrom into the buffer that the clone's constructor already bound. The
        ' clone's Record reference itself is not replaced.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        ' Nothing here opens the clone's table. A later Open on the clone rebinds its Record to
        ' that table's current record, like any other instance.
        Clone = cloned
    End Function
    ''' <summary>
    ''' The value returned is Record.RecordLength(); no checksum is computed anywhere in this class.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPROD.CRC
        CRC = Record.RecordLength()
    End Function
    ''' <summary>
    ''' TableName, Count and Length are read from DataFile on every access. Nothing is cached in
    ''' this class.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTAPROD.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPROD.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPROD.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    ''' <summary>
    ''' Delegates to the table and does not rebind Record, so the properties keep reading the record
    ''' bound before the call.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTAPROD.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Forwards all four arguments unchanged to OpenWithTransaction. By default the mode is
    ''' btrOpen.Normal and the transaction id is TransactionIds.eTrxNone.
    ''' </summary>
    Public Function Open(DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPROD.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Record is rebound whether or not the open succeeded. Fields filled in before Open are
        ' visible afterwards only if the table keeps the same current record object.
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Record is not cleared, so the properties stay readable after Close and return the last bound
    ''' values.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAPROD.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Each key has a SearchByKeyN method and a named twin that call the same Write method, plus a
    ''' PopulateKeyN that fills the key from the record itself. None of them moves in the file or
    ''' rebinds Record, so the properties are unchanged until a Find call. Key 0 is the category
    ''' alone.
    ''' </summary>
    Public Sub SearchByKey0(sCategory As String) Implements IMTAPROD.SearchByKey0
        DataFile.WriteCategory(sCategory)
    End Sub
    Public Sub SearchByCategory(sCategory As String) Implements IMTAPROD.SearchByCategory
        DataFile.WriteCategory(sCategory)
    End Sub
    ''' <summary>
    ''' Builds key 0 from the category the record already holds, instead of from an argument.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPROD.PopulateKey0
        DataFile.WriteCategoryFromRecord()
    End Sub
    ''' <summary>
    ''' Key 1 is the product code on its own, without the category.
    ''' </summary>
    Public Sub SearchByKey1(sCode As String) Implements IMTAPROD.SearchByKey1
        DataFile.WriteCode(sCode)
    End Sub
    Public Sub SearchByCode(sCode As String) Implements IMTAPROD.SearchByCode
        DataFile.WriteCode(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPROD.PopulateKey1
        DataFile.WriteCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Key 2 combines category and code, with category passed first.
    ''' </summary>
    Public Sub SearchByKey2(sCategory As String, sCode As String) Implements IMTAPROD.SearchByKey2
        DataFile.WriteCategoryAndCode(sCategory, sCode)
    End Sub
    Public Sub SearchByCategoryCode(sCategory As String, sCode As String) Implements IMTAPROD.SearchByCategoryCode
        DataFile.WriteCategoryAndCode(sCategory, sCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPROD.PopulateKey2
        DataFile.WriteCategoryAndCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Key 3 is the description.
    ''' </summary>
    Public Sub SearchByKey3(sDesc As String) Implements IMTAPROD.SearchByKey3
        DataFile.WriteDescription(sDesc)
    End Sub
    Public Sub SearchByDesc(sDesc As String) Implements IMTAPROD.SearchByDesc
        DataFile.WriteDescription(sDesc)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPROD.PopulateKey3
        DataFile.WriteDescriptionFromRecord()
    End Sub
    ''' <summary>
    ''' Key 4 is the bin number.
    ''' </summary>
    Public Sub SearchByKey4(sBinNo As String) Implements IMTAPROD.SearchByKey4
        DataFile.WriteBinNo(sBinNo)
    End Sub
    Public Sub SearchByBinNo(sBinNo As String) Implements IMTAPROD.SearchByBinNo
        DataFile.WriteBinNo(sBinNo)
    End Sub
    Public Sub PopulateKey4() Implements IMTAPROD.PopulateKey4
        DataFile.WriteBinNoFromRecord()
    End Sub
    ''' <summary>
    ''' Key 5 is the ANA code.
    ''' </summary>
    Public Sub SearchByKey5(sANACode As String) Implements IMTAPROD.SearchByKey5
        DataFile.WriteAnaCode(sANACode)
    End Sub
    Public Sub SearchByANACode(sANACode As String) Implements IMTAPROD.SearchByANACode
        DataFile.WriteAnaCode(sANACode)
    End Sub
    Public Sub PopulateKey5() Implements IMTAPROD.PopulateKey5
        DataFile.WriteAnaCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Key 6 combines type and code.
    ''' </summary>
    Public Sub SearchByKey6(sType As String, sCode As String) Implements IMTAPROD.SearchByKey6
        DataFile.WriteTypeAndCode(sType, sCode)
    End Sub
    Public Sub SearchByTypeCode(sType As String, sCode As String) Implements IMTAPROD.SearchByTypeCode
        DataFile.WriteTypeAndCode(sType, sCode)
    End Sub
    Public Sub PopulateKey6() Implements IMTAPROD.PopulateKey6
        DataFile.WriteTypeAndCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Key 7 is the integer unique ID, the only key of this table that is not built from strings.
    ''' </summary>
    Public Sub SearchByKey7(lUniqueID As Integer) Implements IMTAPROD.SearchByKey7
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(lUniqueID As Integer) Implements IMTAPROD.SearchByUniqueID
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub PopulateKey7() Implements IMTAPROD.PopulateKey7
        DataFile.WriteUniqueIdFromRecord()
    End Sub
    ''' <summary>
    ''' Key 8 combines supplier code with product code.
    ''' </summary>
    Public Sub SearchByKey8(sSuppCode As String, sCode As String) Implements IMTAPROD.SearchByKey8
        DataFile.WriteSupplierAndCode(sSuppCode, sCode)
    End Sub
    Public Sub SearchBySuppCodeCode(sSuppCode As String, sCode As String) Implements IMTAPROD.SearchBySuppCodeCode
        DataFile.WriteSupplierAndCode(sSuppCode, sCode)
    End Sub
    Public Sub PopulateKey8() Implements IMTAPROD.PopulateKey8
        DataFile.WriteSupplierAndCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Each Find method stores the table's result first and then rebinds Record. This happens even
    ''' when the result is False, so check the Boolean before relying on the property values.
    ''' LockType defaults to btrLock.None and is forwarded unchanged.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Works like FindExact; which record qualifies is decided entirely by the table's
    ''' FindLessOrEqual.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Works like FindExact; the search rule belongs to the table's FindLessThan.
    ''' </summary>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods; no key written beforehand is passed here.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods; this class tracks no position of its own between
    ''' calls.
    ''' </summary>
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods; any position used comes from the table, not from
    ''' this class.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods.
    ''' </summary>
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods; which record is nearest is the table's decision.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROD.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Passes no record to the table and does not rebind Record. Property edits sit on the object
    ''' last bound from CurrentRecord, by the constructor or the latest Open, Find or Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPROD.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Inserting this instance goes through the same path as copying from another one, with Me as
    ''' the source.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAPROD.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Takes the concrete MTAPROD type, not IMTAPROD, because it reads the Friend Record field.
    ''' Table may be Me, as Insert passes.
    ''' </summary>
    Public Function InsertFromSimilarTable(Table As MTAPROD) As Boolean Implements IMTAPROD.InsertFromSimilarTable
        ' SetRecord receives the result of Table.Record.Clone before the insert. This order
        ' matters because DataFile.Insert takes no argument and acts on the record set here.
        DataFile.SetRecord(Table.Record.Clone)
        ' The Boolean comes straight from the table. On False, GetLastError gives the table's
        ' error code.
        InsertFromSimilarTable = DataFile.Insert()
        ' Record is rebound after the insert, whether it succeeded or not. When Table is another
        ' instance, that instance keeps its own Record untouched.
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Delegated as is; Record is not rebound, so the properties still read the record bound before
    ''' the call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAPROD.Zap
        Zap = DataFile.Zap()
    End Function
End Class
