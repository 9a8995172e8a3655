'Fixed Asset Properties Table
Public Class MTAFADSP 
    Implements IMTAFADSP
    ''' <summary>
    ''' The asset table every method below delegates to. It is built once in the constructor and
    ''' never reassigned, and TableName, Count, Length, ReIndex, Close, Update, GetLastError and Zap
    ''' return its results unchanged.
    ''' </summary>
    Private m_DE As AssetMasterTable
    ''' <summary>
    ''' The record behind every property. It is Friend so Clone and InsertFromSimilarTable can reach
    ''' the record of another MTAFADSP instance. It is replaced from m_DE.GetRecord after the
    ''' constructor, Open, each Find and each insert, so a reference kept from before one of those
    ''' calls may point at a record the properties no longer use.
    ''' </summary>
    Friend AssetRecord As AssetMasterRecord
    Public Sub New()
        MyBase.New()
        ' The record is fetched as soon as the table exists, so the properties work before Open. A
        ' failure in either step reaches the caller and no instance is returned.
        Try
            m_DE = New AssetMasterTable
            AssetRecord = m_DE.GetRecord()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property in this class forwards to the same-named field on AssetRecord, with no
    ''' validation or conversion here. A read after Open, a Find or an insert comes from the record
    ''' the table returned at that point, not from an earlier one.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAFADSP.lUniqueID
        Get
            Return AssetRecord.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' A String with this name is what SearchByKey1 and SearchByCode take as their key-1 value.
    ''' </summary>
    Public Property sCode() As String Implements IMTAFADSP.sCode
        Get
            Return AssetRecord.sCode
        End Get
        Set(ByVal Value As String)
            AssetRecord.sCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTAFADSP.sName
        Get
            Return AssetRecord.sName
        End Get
        Set(ByVal Value As String)
            AssetRecord.sName = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAFADSP.sDescription
        Get
            Return AssetRecord.sDescription
        End Get
        Set(ByVal Value As String)
            AssetRecord.sDescription = Value
        End Set
    End Property
    ''' <summary>
    ''' SearchByKey2 and SearchByAssetCategory take an Integer with this name as the key-2 value.
    ''' </summary>
    Public Property lAssetCategory() As Integer Implements IMTAFADSP.lAssetCategory
        Get
            Return AssetRecord.lAssetCategory
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lAssetCategory = Value
        End Set
    End Property
    ''' <summary>
    ''' Dates in this class are held as Integer, not Date. The number passes through unchanged, with
    ''' no conversion or range check here, so callers must keep to whatever encoding the rest of the
    ''' program uses.
    ''' </summary>
    Public Property dDateAcquired() As Integer Implements IMTAFADSP.dDateAcquired
        Get
            Return AssetRecord.dDateAcquired
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.dDateAcquired = Value
        End Set
    End Property
    Public Property dDateDisposed() As Integer Implements IMTAFADSP.dDateDisposed
        Get
            Return AssetRecord.dDateDisposed
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.dDateDisposed = Value
        End Set
    End Property
    ''' <summary>
    ''' SearchByKey3 and SearchByDateNextDeprec take an Integer with this name as the key-3 value.
    ''' </summary>
    Public Property dDateNextDeprec() As Integer Implements IMTAFADSP.dDateNextDeprec
        Get
            Return AssetRecord.dDateNextDeprec
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.dDateNextDeprec = Value
        End Set
    End Property
    Public Property dDateWarrantyExp() As Integer Implements IMTAFADSP.dDateWarrantyExp
        Get
            Return AssetRecord.dDateWarrantyExp
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.dDateWarrantyExp = Value
        End Set
    End Property
    Public Property dDateInsuranceRenewal() As Integer Implements IMTAFADSP.dDateInsuranceRenewal
        Get
            Return AssetRecord.dDateInsuranceRenewal
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.dDateInsuranceRenewal = Value
        End Set
    End Property
    Public Property sWarrantyStatus() As String Implements IMTAFADSP.sWarrantyStatus
        Get
            Return AssetRecord.sWarrantyStatus
        End Get
        Set(ByVal Value As String)
            AssetRecord.sWarrantyStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Money fields are Decimal and pass through without rounding here, so any rounding to currency
    ''' places is left to the caller or the record.
    ''' </summary>
    Public Property cCostPrice() As Decimal Implements IMTAFADSP.cCostPrice
        Get
            Return AssetRecord.cCostPrice
        End Get
        Set(ByVal Value As Decimal)
            AssetRecord.cCostPrice = Value
        End Set
    End Property
    Public Property sSupplierCode() As String Implements IMTAFADSP.sSupplierCode
        Get
            Return AssetRecord.sSupplierCode
        End Get
        Set(ByVal Value As String)
            AssetRecord.sSupplierCode = Value
        End Set
    End Property
    Public Property lPurchaseBatch() As Integer Implements IMTAFADSP.lPurchaseBatch
        Get
            Return AssetRecord.lPurchaseBatch
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lPurchaseBatch = Value
        End Set
    End Property
    Public Property cEstDisposalValue() As Decimal Implements IMTAFADSP.cEstDisposalValue
        Get
            Return AssetRecord.cEstDisposalValue
        End Get
        Set(ByVal Value As Decimal)
            AssetRecord.cEstDisposalValue = Value
        End Set
    End Property
    Public Property cActualDisposalValue() As Decimal Implements IMTAFADSP.cActualDisposalValue
        Get
            Return AssetRecord.cActualDisposalValue
        End Get
        Set(ByVal Value As Decimal)
            AssetRecord.cActualDisposalValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored exactly as set. Nothing in this class derives it from cCostPrice, cBookValue or
    ''' cActualDisposalValue, so it changes only when a caller assigns it or a new record is
    ''' fetched.
    ''' </summary>
    Public Property cProfitOnDisposal() As Decimal Implements IMTAFADSP.cProfitOnDisposal
        Get
            Return AssetRecord.cProfitOnDisposal
        End Get
        Set(ByVal Value As Decimal)
            AssetRecord.cProfitOnDisposal = Value
        End Set
    End Property
    Public Property cLifetimeCost() As Decimal Implements IMTAFADSP.cLifetimeCost
        Get
            Return AssetRecord.cLifetimeCost
        End Get
        Set(ByVal Value As Decimal)
            AssetRecord.cLifetimeCost = Value
        End Set
    End Property
    ''' <summary>
    ''' Like cProfitOnDisposal, this is stored as given and not recalculated here when other money
    ''' fields change.
    ''' </summary>
    Public Property cBookValue() As Decimal Implements IMTAFADSP.cBookValue
        Get
            Return AssetRecord.cBookValue
        End Get
        Set(ByVal Value As Decimal)
            AssetRecord.cBookValue = Value
        End Set
    End Property
    Public Property lNLProvisionAcct() As Integer Implements IMTAFADSP.lNLProvisionAcct
        Get
            Return AssetRecord.lNLProvisionAcct
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lNLProvisionAcct = Value
        End Set
    End Property
    Public Property lNLExpenseAcct() As Integer Implements IMTAFADSP.lNLExpenseAcct
        Get
            Return AssetRecord.lNLExpenseAcct
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lNLExpenseAcct = Value
        End Set
    End Property
    Public Property sNLProvisionDept() As String Implements IMTAFADSP.sNLProvisionDept
        Get
            Return AssetRecord.sNLProvisionDept
        End Get
        Set(ByVal Value As String)
            AssetRecord.sNLProvisionDept = Value
        End Set
    End Property
    Public Property lDeprecMethod() As Integer Implements IMTAFADSP.lDeprecMethod
        Get
            Return AssetRecord.lDeprecMethod
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lDeprecMethod = Value
        End Set
    End Property
    Public Property lParamDefaultID() As Integer Implements IMTAFADSP.lParamDefaultID
        Get
            Return AssetRecord.lParamDefaultID
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lParamDefaultID = Value
        End Set
    End Property
    Public Property lAssetLifetime() As Integer Implements IMTAFADSP.lAssetLifetime
        Get
            Return AssetRecord.lAssetLifetime
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lAssetLifetime = Value
        End Set
    End Property
    ''' <summary>
    ''' The name differs from sngDeprecRate on MTAFADEF. No code here copies values between the two
    ''' classes, so any code that moves a rate from one to the other maps the names itself. Being a
    ''' Single, the value is subject to single-precision rounding.
    ''' </summary>
    Public Property sngDepreciationRate() As Single Implements IMTAFADSP.sngDepreciationRate
        Get
            Return AssetRecord.sngDepreciationRate
        End Get
        Set(ByVal Value As Single)
            AssetRecord.sngDepreciationRate = Value
        End Set
    End Property
    Public Property lLocationID() As Integer Implements IMTAFADSP.lLocationID
        Get
            Return AssetRecord.lLocationID
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lLocationID = Value
        End Set
    End Property
    Public Property lDeptID() As Integer Implements IMTAFADSP.lDeptID
        Get
            Return AssetRecord.lDeptID
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lDeptID = Value
        End Set
    End Property
    Public Property lUserID() As Integer Implements IMTAFADSP.lUserID
        Get
            Return AssetRecord.lUserID
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lUserID = Value
        End Set
    End Property
    Public Property sInsurerCode() As String Implements IMTAFADSP.sInsurerCode
        Get
            Return AssetRecord.sInsurerCode
        End Get
        Set(ByVal Value As String)
            AssetRecord.sInsurerCode = Value
        End Set
    End Property
    Public Property sPolicyNumber() As String Implements IMTAFADSP.sPolicyNumber
        Get
            Return AssetRecord.sPolicyNumber
        End Get
        Set(ByVal Value As String)
            AssetRecord.sPolicyNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' SearchByKey4 and SearchByAssetNumber take a String with this name as the key-4 value.
    ''' </summary>
    Public Property sAssetNumber() As String Implements IMTAFADSP.sAssetNumber
        Get
            Return AssetRecord.sAssetNumber
        End Get
        Set(ByVal Value As String)
            AssetRecord.sAssetNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' The three custom fields are plain String pass-throughs with no meaning assigned in this
    ''' class.
    ''' </summary>
    Public Property sCustomField1() As String Implements IMTAFADSP.sCustomField1
        Get
            Return AssetRecord.sCustomField1
        End Get
        Set(ByVal Value As String)
            AssetRecord.sCustomField1 = Value
        End Set
    End Property
    Public Property sCustomField2() As String Implements IMTAFADSP.sCustomField2
        Get
            Return AssetRecord.sCustomField2
        End Get
        Set(ByVal Value As String)
            AssetRecord.sCustomField2 = Value
        End Set
    End Property
    Public Property sCustomField3() As String Implements IMTAFADSP.sCustomField3
        Get
            Return AssetRecord.sCustomField3
        End Get
        Set(ByVal Value As String)
            AssetRecord.sCustomField3 = Value
        End Set
    End Property

    Public Property sDisposalCustCode() As String Implements IMTAFADSP.sDisposalCustCode
        Get
            Return AssetRecord.sDisposalCustCode
        End Get
        Set(ByVal Value As String)
            AssetRecord.sDisposalCustCode = Value
        End Set
    End Property

    Public Property lDisposalBatch() As Integer Implements IMTAFADSP.lDisposalBatch
        Get
            Return AssetRecord.lDisposalBatch
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lDisposalBatch = Value
        End Set
    End Property

    Public Property sImagePath() As String Implements IMTAFADSP.sImagePath
        Get
            Return AssetRecord.sImagePath
        End Get
        Set(ByVal Value As String)
            AssetRecord.sImagePath = Value
        End Set
    End Property

    Public Property lCurrentDeprecPoint() As Integer Implements IMTAFADSP.lCurrentDeprecPoint
        Get
            Return AssetRecord.lCurrentDeprecPoint
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lCurrentDeprecPoint = Value
        End Set
    End Property

    Public Property lDepreciationIntervalID() As Integer Implements IMTAFADSP.lDepreciationIntervalID
        Get
            Return AssetRecord.lDepreciationIntervalID
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lDepreciationIntervalID = Value
        End Set
    End Property

    Public Property sNLExpenseDept() As String Implements IMTAFADSP.sNLExpenseDept
        Get
            Return AssetRecord.sNLExpenseDept
        End Get
        Set(ByVal Value As String)
            AssetRecord.sNLExpenseDept = Value
        End Set
    End Property

    Public Property lNLCostAcct() As Integer Implements IMTAFADSP.lNLCostAcct
        Get
            Return AssetRecord.lNLCostAcct
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lNLCostAcct = Value
        End Set
    End Property

    Public Property sNLCostDept() As String Implements IMTAFADSP.sNLCostDept
        Get
            Return AssetRecord.sNLCostDept
        End Get
        Set(ByVal Value As String)
            AssetRecord.sNLCostDept = Value
        End Set
    End Property

    Public Property lDisposalMethod() As Integer Implements IMTAFADSP.lDisposalMethod
        Get
            Return AssetRecord.lDisposalMethod
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lDisposalMethod = Value
        End Set
    End Property

    Public Property lOriginalAssetID() As Integer Implements IMTAFADSP.lOriginalAssetID
        Get
            Return AssetRecord.lOriginalAssetID
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lOriginalAssetID = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept apart from cBookValue, just as lInitialDepreciationPoint is kept apart from
    ''' lCurrentDeprecPoint. Nothing here keeps the initial and current values in step.
    ''' </summary>
    Public Property cInitialBookValue() As Decimal Implements IMTAFADSP.cInitialBookValue
        Get
            Return AssetRecord.cInitialBookValue
        End Get
        Set(ByVal Value As Decimal)
            AssetRecord.cInitialBookValue = Value
        End Set
    End Property
    Public Property lInitialDepreciationPoint() As Integer Implements IMTAFADSP.lInitialDepreciationPoint
        Get
            Return AssetRecord.lInitialDepreciationPoint
        End Get
        Set(ByVal Value As Integer)
            AssetRecord.lInitialDepreciationPoint = Value
        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTAFADSP.RecordLengthIsValid
        ' True only when the table's Length equals the value GetPosition gives for the current
        ' record. For example, 200 against 200 gives True, and 200 against 196 gives False.
        Return (m_DE.Length = AssetRecord.GetPosition())
    End Function
    Public Function GetLastError() As Integer Implements IMTAFADSP.GetLastError
        Return m_DE.GetLastError()
    End Function
    Public Function Clone() As IMTAFADSP Implements IMTAFADSP.Clone
        ' The clone runs its own constructor, so it gets a new table and record, and then only
        ' this record's buffer contents are copied over. Open is not called on the clone, so its
        ' table is not opened.
        Dim loClone As New MTAFADSP()
        loClone.AssetRecord._recordBuffer2.CopyFrom(AssetRecord._recordBuffer2)
        Return loClone
    End Function
    ''' <summary>
    ''' Returns the record's buffer checksum, which AssetSpRecordSize computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAFADSP.CRC
        Return (AssetRecord.AssetSpRecordSize())
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAFADSP.TableName
        Get
            Return m_DE.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAFADSP.Count
        Get
            Return m_DE.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAFADSP.Length
        Get
            Return m_DE.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFADSP.ReIndex
        Return m_DE.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAFADSP.Open
        ' The table's Open result is returned, and AssetRecord is re-fetched so the properties use
        ' the record the table holds after opening.
        Open = m_DE.Open(DataPath, FileName, OpenMode, TrxID)
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function Close() As Boolean Implements IMTAFADSP.Close
        Return m_DE.Close()
    End Function
    ''' <summary>
    ''' Each key has two SearchBy methods that make the same Write call, one named by number and one
    ''' by field, so either can be used. A PopulateKey method with no argument goes with each key.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAFADSP.SearchByKey0
        m_DE.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAFADSP.SearchByUniqueID
        m_DE.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAFADSP.PopulateKey0
        m_DE.WriteRecordUniqueId()
    End Sub
    ''' <summary>
    ''' Key 1 is written from the code string given.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sCode As String) Implements IMTAFADSP.SearchByKey1
        m_DE.WriteCode(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAFADSP.SearchByCode
        m_DE.WriteCode(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAFADSP.PopulateKey1
        m_DE.WriteRecordCode()
    End Sub
    ''' <summary>
    ''' Key 2 is written from the asset category number.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lAssetCategory As Integer) Implements IMTAFADSP.SearchByKey2
        m_DE.WriteAssetCategory(lAssetCategory)
    End Sub
    Public Sub SearchByAssetCategory(ByVal lAssetCategory As Integer) Implements IMTAFADSP.SearchByAssetCategory
        m_DE.WriteAssetCategory(lAssetCategory)
    End Sub
    Public Sub PopulateKey2() Implements IMTAFADSP.PopulateKey2
        m_DE.WriteRecordAssetCategory()
    End Sub
    ''' <summary>
    ''' Key 3 is written from the Integer date given, unchanged.
    ''' </summary>
    Public Sub SearchByKey3(ByVal dDateNextDeprec As Integer) Implements IMTAFADSP.SearchByKey3
        m_DE.WriteNextDepreciationDate(dDateNextDeprec)
    End Sub
    Public Sub SearchByDateNextDeprec(ByVal dDateNextDeprec As Integer) Implements IMTAFADSP.SearchByDateNextDeprec
        m_DE.WriteNextDepreciationDate(dDateNextDeprec)
    End Sub
    Public Sub PopulateKey3() Implements IMTAFADSP.PopulateKey3
        m_DE.WriteRecordNextDepreciationDate()
    End Sub
    ''' <summary>
    ''' Key 4 is written from the asset number string.
    ''' </summary>
    Public Sub SearchByKey4(ByVal sAssetNumber As String) Implements IMTAFADSP.SearchByKey4
        m_DE.WriteAssetNumber(sAssetNumber)
    End Sub
    Public Sub SearchByAssetNumber(ByVal sAssetNumber As String) Implements IMTAFADSP.SearchByAssetNumber
        m_DE.WriteAssetNumber(sAssetNumber)
    End Sub
    Public Sub PopulateKey4() Implements IMTAFADSP.PopulateKey4
        m_DE.WriteRecordAssetNumber()
    End Sub
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindLessOrEqual
        ' The table's Boolean is returned, and AssetRecord is re-fetched even when the search
        ' fails. After a False result, the properties show whatever record the table then returns.
        ' The other seven Find methods behave the same way.
        FindLessOrEqual = m_DE.FindLessOrEqual(LockType)
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindLessThan
        FindLessThan = m_DE.FindLessThan(LockType)
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindLast
        FindLast = m_DE.FindLast(LockType)
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindPrevious
        FindPrevious = m_DE.FindPrevious(LockType)
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindExact
        FindExact = m_DE.FindExact(LockType)
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindNext
        FindNext = m_DE.FindNext(LockType)
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindFirst
        FindFirst = m_DE.FindFirst(LockType)
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADSP.FindNearest
        FindNearest = m_DE.FindNearest(LockType)
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function Update() As Boolean Implements IMTAFADSP.Update
        ' No record is passed in: setters change the object last returned by m_DE.GetRecord, and
        ' Update does not re-fetch it afterwards.
        Return m_DE.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAFADSP.Insert
        ' Routes through InsertFromSimilarTable with this instance as the source, so both forms of
        ' insert share one path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAFADSP) As Boolean Implements IMTAFADSP.InsertFromSimilarTable
        ' The source's AssetRecord is cloned and handed to this table, the insert result is kept,
        ' and this instance's record is then re-fetched. Table can be a different MTAFADSP, whose
        ' field values are inserted here, or Me, as Insert passes.
        m_DE.SetRecord(Table.AssetRecord.Clone())
        InsertFromSimilarTable = m_DE.Insert()
        AssetRecord = m_DE.GetRecord()
    End Function
    Public Function Zap() As Boolean Implements IMTAFADSP.Zap
        Return m_DE.Zap()
    End Function
End Class
