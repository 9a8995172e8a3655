''' <summary>
''' Wraps one AtradTable and exposes its current trade record through typed properties. Several
''' interface names differ from the record field they map to, so search both names when renaming.
''' </summary>
Public Class MTATRAD
    Implements IMTATRAD

    Private p_StructureObject As AtradTable
    ''' <summary>
    ''' TradBuffer is reassigned from CurrentRecord in the constructor, after each Find and after
    ''' each insert. Friend access lets Clone and InsertFromSimilarTable reach another instance's
    ''' buffer.
    ''' </summary>
    Friend TradBuffer As AtrTradeRecord

    Public Sub New()
        MyBase.New()
        Try
            p_StructureObject = New AtradTable
            ' The properties use TradBuffer without a check, so a Nothing current record here
            ' would make every property throw NullReferenceException.
            TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
        Catch ex As Exception
            ' A constructor failure reaches the caller with the same exception type and message.
            Throw ex
        End Try
    End Sub
    ''' <summary>Gets or sets the Date attribute.</summary>
    ''' <value>String</value>
    Public Property sRetDate() As String Implements IMTATRAD.sRetDate
        Get
            ' The date here is a String, unlike the Integer dates further down. No conversion
            ' happens in this class.
            sRetDate = TradBuffer.sRetDate
        End Get
        Set(ByVal value As String)
            TradBuffer.sRetDate = value
        End Set
    End Property
    ''' <summary>Gets or sets the Page attribute.</summary>
    ''' <value>Short</value>
    Public Property iRetPage() As Short Implements IMTATRAD.iRetPage
        Get
            ' iRetPage and iRetLine are Short, so values must lie between -32768 and 32767.
            ' Converting 40000 to Short raises OverflowException under VB's default overflow
            ' checking, before this setter is reached.
            iRetPage = TradBuffer.iRetPage
        End Get
        Set(ByVal value As Short)
            TradBuffer.iRetPage = value
        End Set
    End Property
    ''' <summary>Gets or sets the Line attribute.</summary>
    ''' <value>Short</value>
    Public Property iRetLine() As Short Implements IMTATRAD.iRetLine
        Get
            iRetLine = TradBuffer.iRetLine
        End Get
        Set(ByVal value As Short)
            TradBuffer.iRetLine = value
        End Set
    End Property
    ''' <summary>Gets or sets the Branch attribute.</summary>
    ''' <value>String</value>
    Public Property sBranch() As String Implements IMTATRAD.sBranch
        Get
            sBranch = TradBuffer.sBranch
        End Get
        Set(ByVal value As String)
            TradBuffer.sBranch = value
        End Set
    End Property
    ''' <summary>Gets or sets the AD attribute.</summary>
    ''' <value>String</value>
    Public Property sAD() As String Implements IMTATRAD.sAD
        Get
            ' sAD maps to AdIndicator. It is the first segment of keys 0, 2, 3 and 4, so changing
            ' it moves a record between groups on all four keys.
            sAD = TradBuffer.AdIndicator
        End Get
        Set(ByVal value As String)
            TradBuffer.AdIndicator = value
        End Set
    End Property
    ''' <summary>Gets or sets the Code attribute.</summary>
    ''' <value>String</value>
    Public Property sCode() As String Implements IMTATRAD.sCode
        Get
            sCode = TradBuffer.sCode
        End Get
        Set(ByVal value As String)
            TradBuffer.sCode = value
        End Set
    End Property
    ''' <summary>Gets or sets the Period attribute.</summary>
    ''' <value>String</value>
    Public Property sPeriod() As String Implements IMTATRAD.sPeriod
        Get
            sPeriod = TradBuffer.sPeriod
        End Get
        Set(ByVal value As String)
            TradBuffer.sPeriod = value
        End Set
    End Property
    ''' <summary>Gets or sets the OrdLine attribute.</summary>
    ''' <value>Short</value>
    Public Property iOrdLine() As Short Implements IMTATRAD.iOrdLine
        Get
            ' Short, like the page and line: order line numbers above 32767 cannot be stored. It
            ' is the last segment of key0.
            iOrdLine = TradBuffer.iOrdLine
        End Get
        Set(ByVal value As Short)
            TradBuffer.iOrdLine = value
        End Set
    End Property
    ''' <summary>Gets or sets the OrdNum attribute.</summary>
    ''' <value>Integer</value>
    Public Property lOrdNum() As Integer Implements IMTATRAD.lOrdNum
        Get
            ' The order number is the middle segment of key0, between sAD and the order line.
            lOrdNum = TradBuffer.lOrdNum
        End Get
        Set(ByVal value As Integer)
            TradBuffer.lOrdNum = value
        End Set
    End Property
    ''' <summary>Gets or sets the Batch attribute.</summary>
    ''' <value>Integer</value>
    Public Property lBatch() As Integer Implements IMTATRAD.lBatch
        Get
            lBatch = TradBuffer.lBatch
        End Get
        Set(ByVal value As Integer)
            TradBuffer.lBatch = value
        End Set
    End Property
    ''' <summary>Gets or sets the IntraKey attribute.</summary>
    ''' <value>Integer</value>
    Public Property lIntraKey() As Integer Implements IMTATRAD.lIntraKey
        Get
            ' lIntraKey is the whole of key5.
            lIntraKey = TradBuffer.lIntraKey
        End Get
        Set(ByVal value As Integer)
            TradBuffer.lIntraKey = value
        End Set
    End Property
    ''' <summary>Gets or sets the ISCommCode attribute.</summary>
    ''' <value>String</value>
    Public Property sISCommCode() As String Implements IMTATRAD.sISCommCode
        Get
            sISCommCode = TradBuffer.sISCommCode
        End Get
        Set(ByVal value As String)
            TradBuffer.sISCommCode = value
        End Set
    End Property
    ''' <summary>Gets or sets the CurCode attribute.</summary>
    ''' <value>String</value>
    Public Property sCurCode() As String Implements IMTATRAD.sCurCode
        Get
            sCurCode = TradBuffer.sCurCode
        End Get
        Set(ByVal value As String)
            TradBuffer.sCurCode = value
        End Set
    End Property
    ''' <summary>Gets or sets the CurSource attribute.</summary>
    ''' <value>String</value>
    Public Property sCurSource() As String Implements IMTATRAD.sCurSource
        Get
            sCurSource = TradBuffer.sCurSource
        End Get
        Set(ByVal value As String)
            TradBuffer.sCurSource = value
        End Set
    End Property
    ''' <summary>Gets or sets the Rate attribute.</summary>
    ''' <value>Single</value>
    Public Property sngRate() As Single Implements IMTATRAD.sngRate
        Get
            ' sngRate is a Single, unlike the Decimal amounts, and keeps about 7 significant
            ' digits. A rate of 1.23456789 is held as about 1.234568.
            sngRate = TradBuffer.sngRate
        End Get
        Set(ByVal value As Single)
            TradBuffer.sngRate = value
        End Set
    End Property
    ''' <summary>Gets or sets the Amt attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cAmt() As Decimal Implements IMTATRAD.cAmt
        Get
            ' cAmt maps to Amount and cFAmt to ForeignAmount. Both are Decimal, so no binary
            ' rounding occurs on the way through.
            cAmt = TradBuffer.Amount
        End Get
        Set(ByVal value As Decimal)
            TradBuffer.Amount = value
        End Set
    End Property
    ''' <summary>Gets or sets the FAmt attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cFAmt() As Decimal Implements IMTATRAD.cFAmt
        Get
            cFAmt = TradBuffer.ForeignAmount
        End Get
        Set(ByVal value As Decimal)
            TradBuffer.ForeignAmount = value
        End Set
    End Property
    ''' <summary>Gets or sets the Reval attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cReval() As Decimal Implements IMTATRAD.cReval
        Get
            cReval = TradBuffer.cReval
        End Get
        Set(ByVal value As Decimal)
            TradBuffer.cReval = value
        End Set
    End Property
    ''' <summary>Gets or sets the EMUAmt attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cEMUAmt() As Decimal Implements IMTATRAD.cEMUAmt
        Get
            cEMUAmt = TradBuffer.EmuAmount
        End Get
        Set(ByVal value As Decimal)
            ' cEMUAmt maps to EmuAmount, while sngEMURate keeps its own name. The EMU rate is a
            ' Single with the same precision limit as sngRate.
            TradBuffer.EmuAmount = value
        End Set
    End Property
    ''' <summary>Gets or sets the EMURate attribute.</summary>
    ''' <value>Single</value>
    Public Property sngEMURate() As Single Implements IMTATRAD.sngEMURate
        Get
            sngEMURate = TradBuffer.sngEMURate
        End Get
        Set(ByVal value As Single)
            TradBuffer.sngEMURate = value
        End Set
    End Property
    ''' <summary>Gets or sets the DelTerms attribute.</summary>
    ''' <value>String</value>
    Public Property sDelTerms() As String Implements IMTATRAD.sDelTerms
        Get
            sDelTerms = TradBuffer.sDelTerms
        End Get
        Set(ByVal value As String)
            TradBuffer.sDelTerms = value
        End Set
    End Property
    ''' <summary>Gets or sets the TrxType1 attribute.</summary>
    ''' <value>String</value>
    Public Property sTrxType1() As String Implements IMTATRAD.sTrxType1
        Get
            sTrxType1 = TradBuffer.sTrxType1
        End Get
        Set(ByVal value As String)
            TradBuffer.sTrxType1 = value
        End Set
    End Property
    ''' <summary>Gets or sets the NetMass attribute.</summary>
    ''' <value>Integer</value>
    Public Property lNetMass() As Integer Implements IMTATRAD.lNetMass
        Get
            lNetMass = TradBuffer.lNetMass
        End Get
        Set(ByVal value As Integer)
            ' Net mass and supplementary units are Integer, so they hold whole numbers only.
            TradBuffer.lNetMass = value
        End Set
    End Property
    ''' <summary>Gets or sets the ISSuppUnits attribute.</summary>
    ''' <value>Integer</value>
    Public Property lISSuppUnits() As Integer Implements IMTATRAD.lISSuppUnits
        Get
            lISSuppUnits = TradBuffer.lISSuppUnits
        End Get
        Set(ByVal value As Integer)
            TradBuffer.lISSuppUnits = value
        End Set
    End Property
    ''' <summary>Gets or sets the TrxType2 attribute.</summary>
    ''' <value>String</value>
    Public Property sTrxType2() As String Implements IMTATRAD.sTrxType2
        Get
            sTrxType2 = TradBuffer.sTrxType2
        End Get
        Set(ByVal value As String)
            TradBuffer.sTrxType2 = value
        End Set
    End Property
    ''' <summary>Gets or sets the Destination attribute.</summary>
    ''' <value>String</value>
    Public Property sDestination() As String Implements IMTATRAD.sDestination
        Get
            sDestination = TradBuffer.sDestination
        End Get
        Set(ByVal value As String)
            TradBuffer.sDestination = value
        End Set
    End Property
    ''' <summary>Gets or sets the Mode attribute.</summary>
    ''' <value>String</value>
    Public Property sMode() As String Implements IMTATRAD.sMode
        Get
            sMode = TradBuffer.sMode
        End Get
        Set(ByVal value As String)
            TradBuffer.sMode = value
        End Set
    End Property
    ''' <summary>Gets or sets the Origin attribute.</summary>
    ''' <value>String</value>
    Public Property sOrigin() As String Implements IMTATRAD.sOrigin
        Get
            sOrigin = TradBuffer.sOrigin
        End Get
        Set(ByVal value As String)
            TradBuffer.sOrigin = value
        End Set
    End Property
    ''' <summary>Gets or sets the NoConsign attribute.</summary>
    ''' <value>Integer</value>
    Public Property lNoConsign() As Integer Implements IMTATRAD.lNoConsign
        Get
            lNoConsign = TradBuffer.lNoConsign
        End Get
        Set(ByVal value As Integer)
            TradBuffer.lNoConsign = value
        End Set
    End Property
    ''' <summary>Gets or sets the TradRef attribute.</summary>
    ''' <value>String</value>
    Public Property sTradRef() As String Implements IMTATRAD.sTradRef
        Get
            sTradRef = TradBuffer.sTradRef
        End Get
        Set(ByVal value As String)
            TradBuffer.sTradRef = value
        End Set
    End Property
    ''' <summary>Gets or sets the Desc attribute.</summary>
    ''' <value>String</value>
    Public Property sDesc() As String Implements IMTATRAD.sDesc
        Get
            sDesc = TradBuffer.sDesc
        End Get
        Set(ByVal value As String)
            TradBuffer.sDesc = value
        End Set
    End Property
    ''' <summary>Gets or sets the InclSSD attribute.</summary>
    ''' <value>String</value>
    Public Property sInclSSD() As String Implements IMTATRAD.sInclSSD
        Get
            sInclSSD = TradBuffer.sInclSSD
        End Get
        Set(ByVal value As String)
            TradBuffer.sInclSSD = value
        End Set
    End Property
    ''' <summary>Gets or sets the Qty attribute.</summary>
    ''' <value>Single</value>
    Public Property sngQty() As Single Implements IMTATRAD.sngQty
        Get
            sngQty = TradBuffer.sngQty
        End Get
        Set(ByVal value As Single)
            ' sngQty is a Single, so quantities keep about 7 significant digits. 1234567.8 would
            ' be held as about 1234568.
            TradBuffer.sngQty = value
        End Set
    End Property
    ''' <summary>Gets or sets the GMV attribute.</summary>
    ''' <value>String</value>
    Public Property sGMV() As String Implements IMTATRAD.sGMV
        Get
            ' sGMV maps to GoodsMovementReference and is the second segment of key4, after sAD.
            sGMV = TradBuffer.GoodsMovementReference
        End Get
        Set(ByVal value As String)
            TradBuffer.GoodsMovementReference = value
        End Set
    End Property
    ''' <summary>Gets or sets the GMVDate attribute.</summary>
    ''' <value>Integer</value>
    Public Property dGMVDate() As Integer Implements IMTATRAD.dGMVDate
        Get
            ' The three dates below are Integers passed through unconverted.
            dGMVDate = TradBuffer.dGMVDate
        End Get
        Set(ByVal value As Integer)
            TradBuffer.dGMVDate = value
        End Set
    End Property
    ''' <summary>Gets or sets the InvDate attribute.</summary>
    ''' <value>Integer</value>
    Public Property dInvDate() As Integer Implements IMTATRAD.dInvDate
        Get
            dInvDate = TradBuffer.dInvDate
        End Get
        Set(ByVal value As Integer)
            TradBuffer.dInvDate = value
        End Set
    End Property
    ''' <summary>Gets or sets the ChgDate attribute.</summary>
    ''' <value>Integer</value>
    Public Property dChgDate() As Integer Implements IMTATRAD.dChgDate
        Get
            dChgDate = TradBuffer.dChgDate
        End Get
        Set(ByVal value As Integer)
            TradBuffer.dChgDate = value
        End Set
    End Property
    ''' <summary>Gets or sets the ChgWho attribute.</summary>
    ''' <value>String</value>
    Public Property sChgWho() As String Implements IMTATRAD.sChgWho
        Get
            ' sChgWho maps to ChangedBy.
            sChgWho = TradBuffer.ChangedBy
        End Get
        Set(ByVal value As String)
            TradBuffer.ChangedBy = value
        End Set
    End Property
    ''' <summary>Gets or sets the Unused attribute.</summary>
    ''' <value>String</value>
    Public Property sUnused() As String Implements IMTATRAD.sUnused
        Get
            sUnused = TradBuffer.sUnused
        End Get
        Set(ByVal value As String)
            TradBuffer.sUnused = value
        End Set
    End Property


    ''' <summary>Call this method to validate the length of the string value which holds the structure for this record.
    ''' </summary>
    ''' <remarks>If the lengths of both are not the same, you may need to change DRANOVAN to include or exclude fields
    ''' to make the two agree.</remarks>
    ''' <returns>Boolean</returns>
    Public Function RecordLengthIsValid() As Boolean Implements IMTATRAD.RecordLengthIsValid
        ' Returns True only when the trade record's field layout ends exactly at the table's
        ' declared length. For example, 300 declared against fields ending at 296 gives False.
        RecordLengthIsValid = p_StructureObject.Length = TradBuffer.GetPosition()
    End Function
    ''' <summary>Call this method to get the most recent error number returned by any method/function of this class.</summary>
    ''' <returns>Integer</returns>
    Public Function GetLastError() As Integer Implements IMTATRAD.GetLastError
        ' Find, Insert, Update, ReIndex and Zap return only a Boolean. Read the numeric reason
        ' here straight after a False, before another call replaces it.
        GetLastError = p_StructureObject.GetLastError
    End Function
    ''' <summary>Call this method to create an object and structure which has the same data as this object. The cloned instance
    ''' will need to be destroyed individually.</summary>
    ''' <remarks>This method should not be used unless you intend to destroy the object when you are done with it.</remarks>
    ''' <returns>DalleNex.IMTATRAD</returns>
    Public Function Clone() As IMTATRAD Implements IMTATRAD.Clone
        ' The clone gets a newly constructed AtradTable that this method never opens.
        Dim myClone As New MTATRAD()
        ' Copies the whole record as one string value rather than property by property.
        myClone.TradBuffer._recordBuffer2.CopyFrom(TradBuffer._recordBuffer2)
        Clone = myClone
    End Function
    ''' <summary>Call this method retrieve the records crc value.</summary>
    ''' <returns>Integer</returns>
    Public Function CRC() As Integer Implements IMTATRAD.CRC
        CRC = TradBuffer.GetRecordLength()
    End Function

    ''' <summary>Call this method to retrieve the table name.</summary>
    ''' <returns>String</returns>
    Public ReadOnly Property TableName() As String Implements IMTATRAD.TableName
        Get
            TableName = p_StructureObject.TableName
        End Get
    End Property
    ''' <summary>Call this method to retrieve number of records in the file.</summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Count() As Integer Implements IMTATRAD.Count
        Get
            Count = p_StructureObject.Count
        End Get
    End Property
    ''' <summary>Call this method to retrieve the Length of the data structure.</summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Length() As Integer Implements IMTATRAD.Length
        Get
            Length = p_StructureObject.Length
        End Get
    End Property
    ''' <summary>Call this method to reindex all of the keys on the file.</summary>
    ''' <remarks>You may need to reindex a file if you have tried to add a record
    ''' and an error occured with errorcode 5. Closing and reopening the file will
    ''' also force DRANOVAN to re-index all invalid indexes.   Before calling this method
    ''' it is critical that you ensure that no other user is using this file.</remarks>
    ''' <returns>Boolean</returns>
    Public Function ReIndex() As Boolean Implements IMTATRAD.ReIndex
        ReIndex = p_StructureObject.ReIndex
    End Function
    ''' <summary>Call this method to open the file.</summary>
    ''' <param name="DataPath">String: Must be the path to the directory containing the data files.</param>
    ''' <returns>Boolean</returns>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTATRAD.Open
        ' Unlike the tag and to-do wrappers, this one opens through OpenTable. The four arguments
        ' are passed unchanged, with eTrxNone as the default transaction.
        Open = p_StructureObject.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' <summary>Call this method to close the table before getting a new connection.</summary>
    ''' <remarks>All tables are automatically closed when the object is destroyed.</remarks>
    ''' <returns>Boolean</returns>
    Public Function Close() As Boolean Implements IMTATRAD.Close
        Close = p_StructureObject.Close
    End Function
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub SearchByKey0(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short) Implements IMTATRAD.SearchByKey0
        ' Arguments go in the order sAD, order number, order line. SearchByKey0 and
        ' SearchByADOrdNumOrdLine call this same setter, and neither reassigns TradBuffer.
        p_StructureObject.SetOrderKey(sAD, lOrdNum, iOrdLine)
    End Sub
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub SearchByADOrdNumOrdLine(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short) Implements IMTATRAD.SearchByADOrdNumOrdLine
        p_StructureObject.SetOrderKey(sAD, lOrdNum, iOrdLine)
    End Sub
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub PopulateKey0() Implements IMTATRAD.PopulateKey0
        ' Takes no key values and leaves TradBuffer untouched.
        p_StructureObject.SeekByOrder()
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTATRAD.SearchByKey1
        p_StructureObject.SetOrderNumber(lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTATRAD.SearchByBatch
        p_StructureObject.SetOrderNumber(lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub PopulateKey1() Implements IMTATRAD.PopulateKey1
        ' Takes no arguments and does not reassign TradBuffer.
        p_StructureObject.SeekBatch()
    End Sub
    '''<summary>Call this method to populate the property values for key2.</summary>
    Public Sub SearchByKey2(ByVal sAD As String, ByVal sCode As String) Implements IMTATRAD.SearchByKey2
        ' Key2 pairs sAD with sCode, in that order. Both key2 names call this setter.
        p_StructureObject.SetTypeKey(sAD, sCode)
    End Sub
    '''<summary>Call this method to populate the property values for key2.</summary>
    Public Sub SearchByADCode(ByVal sAD As String, ByVal sCode As String) Implements IMTATRAD.SearchByADCode
        p_StructureObject.SetTypeKey(sAD, sCode)
    End Sub
    '''<summary>Call this method to populate the property values for key2.</summary>
    Public Sub PopulateKey2() Implements IMTATRAD.PopulateKey2
        p_StructureObject.SeekByCode()
    End Sub
    '''<summary>Call this method to populate the property values for key3.</summary>
    Public Sub SearchByKey3(ByVal sAD As String, ByVal sPeriod As String) Implements IMTATRAD.SearchByKey3
        ' Key3 pairs sAD with the period, in that order. Both key3 names call this setter.
        p_StructureObject.SetPeriodKey(sAD, sPeriod)
    End Sub
    '''<summary>Call this method to populate the property values for key3.</summary>
    Public Sub SearchByADPeriod(ByVal sAD As String, ByVal sPeriod As String) Implements IMTATRAD.SearchByADPeriod
        p_StructureObject.SetPeriodKey(sAD, sPeriod)
    End Sub
    '''<summary>Call this method to populate the property values for key3.</summary>
    Public Sub PopulateKey3() Implements IMTATRAD.PopulateKey3
        p_StructureObject.SeekByPeriod()
    End Sub
    '''<summary>Call this method to populate the property values for key4.</summary>
    Public Sub SearchByKey4(ByVal sAD As String, ByVal sGMV As String) Implements IMTATRAD.SearchByKey4
        ' Key4 pairs sAD with the goods movement reference. Both key4 names call this setter.
        p_StructureObject.SetGmvKey(sAD, sGMV)
    End Sub
    '''<summary>Call this method to populate the property values for key4.</summary>
    Public Sub SearchByADGMV(ByVal sAD As String, ByVal sGMV As String) Implements IMTATRAD.SearchByADGMV
        p_StructureObject.SetGmvKey(sAD, sGMV)
    End Sub
    '''<summary>Call this method to populate the property values for key4.</summary>
    Public Sub PopulateKey4() Implements IMTATRAD.PopulateKey4
        p_StructureObject.SeekByGmv()
    End Sub
    '''<summary>Call this method to populate the property values for key5.</summary>
    Public Sub SearchByKey5(ByVal lIntraKey As Integer) Implements IMTATRAD.SearchByKey5
        ' SearchByKey5 and SearchByIntraKey set the same single-segment key.
        p_StructureObject.SetIntraKey(lIntraKey)
    End Sub
    '''<summary>Call this method to populate the property values for key5.</summary>
    Public Sub SearchByIntraKey(ByVal lIntraKey As Integer) Implements IMTATRAD.SearchByIntraKey
        p_StructureObject.SetIntraKey(lIntraKey)
    End Sub
    '''<summary>Call this method to populate the property values for key5.</summary>
    Public Sub PopulateKey5() Implements IMTATRAD.PopulateKey5
        p_StructureObject.SeekByIntraKey()
    End Sub

    ''' <summary>
    ''' LockType defaults to btrLock.None. Update needs a record fetched with a lock, per its own
    ''' remarks.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindLessOrEqual
        ' The result is stored first, and TradBuffer is reassigned even when the find fails. Test
        ' the Boolean before reading properties. Every Find method below follows this pattern.
        FindLessOrEqual = p_StructureObject.FindLessOrEqual(LockType)
        TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindLessThan
        FindLessThan = p_StructureObject.FindLessThan(LockType)
        TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindLast
        FindLast = p_StructureObject.FindLast(LockType)
        TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindPrevious
        FindPrevious = p_StructureObject.FindPrevious(LockType)
        TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindExact
        FindExact = p_StructureObject.FindExact(LockType)
        TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindNext
        FindNext = p_StructureObject.FindNext(LockType)
        TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindFirst
        FindFirst = p_StructureObject.FindFirst(LockType)
        TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRAD.FindNearest
        FindNearest = p_StructureObject.FindNearest(LockType)
        TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
    End Function
    ''' <summary> This method will update a record which was retrieved with a lock
    ''' after changing some or all of the field(s) in the record. </summary>
    ''' <remarks> Call the retrieval method "WithLock", change one or more fields, then call this method to commit the 
    ''' changes to the database. You will get an error if you retrieved a record without locking it, and then
    ''' tried to update it. </remarks>
    ''' <returns> True on success; False otherwise </returns>
    Public Function Update() As Boolean Implements IMTATRAD.Update
        ' Takes no record and does not reassign TradBuffer. It acts on the table's current record,
        ' which TradBuffer was last read from.
        Update = p_StructureObject.Update
    End Function
    ''' <summary> Call this method to insert a new record using the data contained in the current record. </summary>
    ''' <remarks> Call this method as follows:
    ''' <code>
    ''' myTable.sCurrentField = &quot;New Data Value 1&quot;
    ''' myTable.sNextField = &quot;Data Value 2&quot;
    ''' myTable.cCurrencyField = 12.34
    ''' myTable.Insert
    ''' </code>
    ''' </remarks>
    ''' <returns> True on success; False otherwise </returns>
    Public Function Insert() As Boolean Implements IMTATRAD.Insert
        ' Insert runs InsertFromSimilarTable on this instance, so this wrapper's own field values
        ' are what gets written.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTATRAD) As Boolean Implements IMTATRAD.InsertFromSimilarTable
        ' Binds the source buffer's Clone as the table's record before the insert, so what is
        ' written is Table's state at this moment.
        p_StructureObject.BindRecord(Table.TradBuffer.Clone)
        InsertFromSimilarTable = p_StructureObject.Insert()
        ' Re-points TradBuffer at the record the table now holds, so later property edits and
        ' Update act on that record.
        TradBuffer = CType(p_StructureObject.CurrentRecord, AtrTradeRecord)
    End Function
    ''' <summary> This method will empty the table of all the records. </summary>
    Public Function Zap() As Boolean Implements IMTATRAD.Zap
        ' Leaves TradBuffer as it was, so the properties still return the last loaded values after
        ' the table is emptied.
        Zap = p_StructureObject.Zap
    End Function

End Class
