' Wraps one WtrTradeTable and exposes its current record, Datafile, as typed properties that
' implement IMTWTRAD. Each getter and setter reads or writes a single Datafile field, several of
' them under a different field name. Table work goes to mData, and every Open, Find and insert
' reloads Datafile from mData.GetRecord afterwards, so the properties show the record that the
' last such call left. The usual order is Open, then a SearchBy or PopulateKey method to stage key
' values, then a Find, then property edits followed by Update or Insert. Two keys exist: an
' eight-part full key and a seven-part short key without sOrigin.
Option Strict Off
Option Explicit On

Public Class MTWTRAD
    Implements IMTWTRAD

    ''' <summary>
    ''' Table object created in the constructor; it handles opening, key staging, navigation and
    ''' writes for this wrapper.
    ''' </summary>
    Private mData As WtrTradeTable

    ''' <summary>
    ''' Current record. The properties read and write its fields directly, and Open, every Find and
    ''' InsertFromSimilarTable reassign it from mData.GetRecord.
    ''' </summary>
    Friend Datafile As WtrTradeRecord

    'This is the backing store of the object properties
    ' Public Properties


    ''' <summary>Retention Date</summary>
    Public Property sRetDate() As String Implements IMTWTRAD.sRetDate
        Get
            sRetDate = Datafile.sRetDate
        End Get
        Set(ByVal Value As String)
            ' Setters only change Datafile in memory; no table call happens inside any property.
            Datafile.sRetDate = Value
        End Set
    End Property


    ''' <summary>Retention Page</summary>
    Public Property iRetPage() As Short Implements IMTWTRAD.iRetPage
        Get
            iRetPage = Datafile.iRetPage
        End Get
        Set(ByVal Value As Short)
            Datafile.iRetPage = Value
        End Set
    End Property


    ''' <summary>Retention Line</summary>
    Public Property iRetLine() As Short Implements IMTWTRAD.iRetLine
        Get
            iRetLine = Datafile.iRetLine
        End Get
        Set(ByVal Value As Short)
            Datafile.iRetLine = Value
        End Set
    End Property


    ''' <summary>Branch</summary>
    Public Property sBranch() As String Implements IMTWTRAD.sBranch
        Get
            sBranch = Datafile.sBranch
        End Get
        Set(ByVal Value As String)
            Datafile.sBranch = Value
        End Set
    End Property


    ''' <summary>A/D Flag</summary>
    Public Property sAD() As String Implements IMTWTRAD.sAD
        Get
            ' sAD maps onto the record's AdIndicator field, and the sAD argument is the first part
            ' of both the full key and the short key.
            sAD = Datafile.AdIndicator
        End Get
        Set(ByVal Value As String)
            Datafile.AdIndicator = Value
        End Set
    End Property


    ''' <summary>Code</summary>
    Public Property sCode() As String Implements IMTWTRAD.sCode
        Get
            sCode = Datafile.sCode
        End Get
        Set(ByVal Value As String)
            Datafile.sCode = Value
        End Set
    End Property


    ''' <summary>Period</summary>
    Public Property sPeriod() As String Implements IMTWTRAD.sPeriod
        Get
            sPeriod = Datafile.sPeriod
        End Get
        Set(ByVal Value As String)
            Datafile.sPeriod = Value
        End Set
    End Property


    ''' <summary>Invoice Line</summary>
    Public Property iOrdLine() As Short Implements IMTWTRAD.iOrdLine
        Get
            iOrdLine = Datafile.iOrdLine
        End Get
        Set(ByVal Value As Short)
            Datafile.iOrdLine = Value
        End Set
    End Property


    ''' <summary>Invoice No</summary>
    Public Property lOrdNum() As Integer Implements IMTWTRAD.lOrdNum
        Get
            lOrdNum = Datafile.lOrdNum
        End Get
        Set(ByVal Value As Integer)
            Datafile.lOrdNum = Value
        End Set
    End Property


    ''' <summary>Batch No</summary>
    Public Property lBatch() As Integer Implements IMTWTRAD.lBatch
        Get
            lBatch = Datafile.lBatch
        End Get
        Set(ByVal Value As Integer)
            Datafile.lBatch = Value
        End Set
    End Property


    ''' <summary>Reference 4</summary>
    Public Property lIntraKey() As Integer Implements IMTWTRAD.lIntraKey
        Get
            lIntraKey = Datafile.lIntraKey
        End Get
        Set(ByVal Value As Integer)
            Datafile.lIntraKey = Value
        End Set
    End Property


    ''' <summary>IS Commodity Code</summary>
    Public Property sISCommCode() As String Implements IMTWTRAD.sISCommCode
        Get
            sISCommCode = Datafile.sISCommCode
        End Get
        Set(ByVal Value As String)
            Datafile.sISCommCode = Value
        End Set
    End Property


    ''' <summary>Currency Code</summary>
    Public Property sCurCode() As String Implements IMTWTRAD.sCurCode
        Get
            sCurCode = Datafile.sCurCode
        End Get
        Set(ByVal Value As String)
            Datafile.sCurCode = Value
        End Set
    End Property


    ''' <summary>Currency Source</summary>
    Public Property sCurSource() As String Implements IMTWTRAD.sCurSource
        Get
            sCurSource = Datafile.sCurSource
        End Get
        Set(ByVal Value As String)
            Datafile.sCurSource = Value
        End Set
    End Property


    ''' <summary>Exchange Rate</summary>
    Public Property sngRate() As Single Implements IMTWTRAD.sngRate
        Get
            ' Exchange rates are Single, so they keep only about seven significant digits, unlike
            ' the Decimal amounts beside them.
            sngRate = Datafile.sngRate
        End Get
        Set(ByVal Value As Single)
            Datafile.sngRate = Value
        End Set
    End Property


    ''' <summary>Sterling Value</summary>
    Public Property cAmt() As Decimal Implements IMTWTRAD.cAmt
        Get
            ' cAmt maps onto the record's Amount field.
            cAmt = Datafile.Amount
        End Get
        Set(ByVal Value As Decimal)
            Datafile.Amount = Value
        End Set
    End Property


    ''' <summary>Foreign Value</summary>
    Public Property cFAmt() As Decimal Implements IMTWTRAD.cFAmt
        Get
            ' cFAmt maps onto ForeignAmount.
            cFAmt = Datafile.ForeignAmount
        End Get
        Set(ByVal Value As Decimal)
            Datafile.ForeignAmount = Value
        End Set
    End Property


    ''' <summary>Revalued Amount</summary>
    Public Property cReval() As Decimal Implements IMTWTRAD.cReval
        Get
            cReval = Datafile.cReval
        End Get
        Set(ByVal Value As Decimal)
            Datafile.cReval = Value
        End Set
    End Property


    ''' <summary>Euro Value</summary>
    Public Property cEMUAmt() As Decimal Implements IMTWTRAD.cEMUAmt
        Get
            ' cEMUAmt maps onto EmuAmount.
            cEMUAmt = Datafile.EmuAmount
        End Get
        Set(ByVal Value As Decimal)
            Datafile.EmuAmount = Value
        End Set
    End Property


    ''' <summary>Euro Exchange Rate</summary>
    Public Property sngEMURate() As Single Implements IMTWTRAD.sngEMURate
        Get
            sngEMURate = Datafile.sngEMURate
        End Get
        Set(ByVal Value As Single)
            Datafile.sngEMURate = Value
        End Set
    End Property


    ''' <summary>Delivery Terms</summary>
    Public Property sDelTerms() As String Implements IMTWTRAD.sDelTerms
        Get
            sDelTerms = Datafile.sDelTerms
        End Get
        Set(ByVal Value As String)
            Datafile.sDelTerms = Value
        End Set
    End Property


    ''' <summary>Transaction Type</summary>
    Public Property sTrxType1() As String Implements IMTWTRAD.sTrxType1
        Get
            sTrxType1 = Datafile.sTrxType1
        End Get
        Set(ByVal Value As String)
            Datafile.sTrxType1 = Value
        End Set
    End Property


    ''' <summary>Net Mass</summary>
    Public Property lNetMass() As Integer Implements IMTWTRAD.lNetMass
        Get
            lNetMass = Datafile.lNetMass
        End Get
        Set(ByVal Value As Integer)
            Datafile.lNetMass = Value
        End Set
    End Property


    ''' <summary>IS Suppl Units</summary>
    Public Property lISSuppUnits() As Integer Implements IMTWTRAD.lISSuppUnits
        Get
            lISSuppUnits = Datafile.lISSuppUnits
        End Get
        Set(ByVal Value As Integer)
            Datafile.lISSuppUnits = Value
        End Set
    End Property


    ''' <summary>MFCAO</summary>
    Public Property sTrxType2() As String Implements IMTWTRAD.sTrxType2
        Get
            sTrxType2 = Datafile.sTrxType2
        End Get
        Set(ByVal Value As String)
            Datafile.sTrxType2 = Value
        End Set
    End Property


    ''' <summary>Reference 3 - Dest</summary>
    Public Property sDestination() As String Implements IMTWTRAD.sDestination
        Get
            ' sDestination is the second part of both keys.
            sDestination = Datafile.sDestination
        End Get
        Set(ByVal Value As String)
            Datafile.sDestination = Value
        End Set
    End Property


    ''' <summary>Mode of Transport</summary>
    Public Property sMode() As String Implements IMTWTRAD.sMode
        Get
            sMode = Datafile.sMode
        End Get
        Set(ByVal Value As String)
            Datafile.sMode = Value
        End Set
    End Property


    ''' <summary>Reference 2 - Orig</summary>
    Public Property sOrigin() As String Implements IMTWTRAD.sOrigin
        Get
            ' sOrigin is the last part of the full key and is left out of the short key, so
            ' SearchByKey1 ignores it.
            sOrigin = Datafile.sOrigin
        End Get
        Set(ByVal Value As String)
            Datafile.sOrigin = Value
        End Set
    End Property


    ''' <summary>Consigment No</summary>
    Public Property lNoConsign() As Integer Implements IMTWTRAD.lNoConsign
        Get
            lNoConsign = Datafile.lNoConsign
        End Get
        Set(ByVal Value As Integer)
            Datafile.lNoConsign = Value
        End Set
    End Property


    ''' <summary>Ref to invoice</summary>
    Public Property sTradRef() As String Implements IMTWTRAD.sTradRef
        Get
            sTradRef = Datafile.sTradRef
        End Get
        Set(ByVal Value As String)
            Datafile.sTradRef = Value
        End Set
    End Property


    ''' <summary>Description</summary>
    Public Property sDesc() As String Implements IMTWTRAD.sDesc
        Get
            sDesc = Datafile.sDesc
        End Get
        Set(ByVal Value As String)
            Datafile.sDesc = Value
        End Set
    End Property


    ''' <summary>include in SSD</summary>
    Public Property sInclSSD() As String Implements IMTWTRAD.sInclSSD
        Get
            sInclSSD = Datafile.sInclSSD
        End Get
        Set(ByVal Value As String)
            Datafile.sInclSSD = Value
        End Set
    End Property


    ''' <summary>Quantity</summary>
    Public Property sngQty() As Single Implements IMTWTRAD.sngQty
        Get
            sngQty = Datafile.sngQty
        End Get
        Set(ByVal Value As Single)
            Datafile.sngQty = Value
        End Set
    End Property


    ''' <summary>GMV Trader</summary>
    Public Property sGMV() As String Implements IMTWTRAD.sGMV
        Get
            ' sGMV maps onto GoodsMovementReference.
            sGMV = Datafile.GoodsMovementReference
        End Get
        Set(ByVal Value As String)
            Datafile.GoodsMovementReference = Value
        End Set
    End Property


    ''' <summary>Approve Date</summary>
    Public Property dGMVDate() As Integer Implements IMTWTRAD.dGMVDate
        Get
            ' Dates in this record, here and in dInvDate and dChgDate, are Integer fields rather
            ' than Date values.
            dGMVDate = Datafile.dGMVDate
        End Get
        Set(ByVal Value As Integer)
            Datafile.dGMVDate = Value
        End Set
    End Property


    ''' <summary>Invoice Date</summary>
    Public Property dInvDate() As Integer Implements IMTWTRAD.dInvDate
        Get
            dInvDate = Datafile.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Datafile.dInvDate = Value
        End Set
    End Property


    ''' <summary>Date Last Amended</summary>
    Public Property dChgDate() As Integer Implements IMTWTRAD.dChgDate
        Get
            dChgDate = Datafile.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Datafile.dChgDate = Value
        End Set
    End Property


    ''' <summary>Amended by</summary>
    Public Property sChgWho() As String Implements IMTWTRAD.sChgWho
        Get
            ' sChgWho maps onto ChangedBy.
            sChgWho = Datafile.ChangedBy
        End Get
        Set(ByVal Value As String)
            Datafile.ChangedBy = Value
        End Set
    End Property


    ''' <summary>Unused</summary>
    Public Property sUnused() As String Implements IMTWTRAD.sUnused
        Get
            sUnused = Datafile.sUnused
        End Get
        Set(ByVal Value As String)
            Datafile.sUnused = Value
        End Set
    End Property


    ' Public methods
    Public Function RecordLengthIsValid() As Boolean Implements IMTWTRAD.RecordLengthIsValid
        ' The first = assigns and the second compares, so the result is True only when the table's
        ' Length equals Datafile.GetPosition(). For example, Length 300 with position 300 gives
        ' True, while position 298 gives False.
        RecordLengthIsValid = mData.Length = Datafile.GetPosition()
    End Function

    Public Function GetLastError() As Integer Implements IMTWTRAD.GetLastError
        ' The Boolean results of Find and write calls carry no code; this returns mData's last
        ' error number.
        GetLastError = mData.GetLastError
    End Function

    Public Function Clone() As IMTWTRAD Implements IMTWTRAD.Clone
        ' The new instance's constructor builds its own WtrTradeTable, so the clone shares no
        ' table with this one and is never opened by Clone; only the record buffer moves across.
        Dim NewRecord As New MTWTRAD
        ' Copies this record's buffer into the clone's own record object instead of assigning
        ' Datafile across.
        NewRecord.Datafile._recordBuffer2.CopyFrom(Datafile._recordBuffer2)
        Clone = NewRecord
    End Function

    Public Function CRC() As Integer Implements IMTWTRAD.CRC
        ' Returns the record's buffer checksum, which Datafile.GetRecordLength computes.
        CRC = Datafile.GetRecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTWTRAD.TableName
        Get
            TableName = mData.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTWTRAD.Count
        Get
            Count = mData.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTWTRAD.Length
        Get
            Length = mData.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTWTRAD.ReIndex
        ' ReIndex, like TableName, Count and Length above, passes straight to mData and leaves
        ' Datafile untouched.
        ReIndex = mData.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTWTRAD.Open
        ' When the optional arguments are omitted, OpenFile receives an empty FileName,
        ' btrOpen.Normal and eTrxNone; its result is returned unchanged.
        Open = mData.OpenFile(DataPath, FileName, OpenMode, TrxID)
        ' Datafile is reloaded whether or not the open succeeded, so check the result before
        ' trusting the properties.
        Datafile = mData.GetRecord()
    End Function

    Public Function Close() As Boolean Implements IMTWTRAD.Close
        ' Close does not reload or clear Datafile.
        Close = mData.Close()
    End Function

    ' Index methods
    Public Sub SearchByKey0(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String, ByVal sOrigin As String) Implements IMTWTRAD.SearchByKey0
        ' Only stages the eight key values through WriteFullKey; nothing is fetched here, so
        ' Datafile changes only when a Find follows.
        mData.WriteFullKey(sAD, sDestination, sISCommCode, sDelTerms, sTrxType1, sTrxType2, sMode, sOrigin)
    End Sub

    Public Sub SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2ModeOrigin(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String, ByVal sOrigin As String) Implements IMTWTRAD.SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2ModeOrigin
        ' Makes the same call as SearchByKey0, under a name that lists the key parts in order.
        mData.WriteFullKey(sAD, sDestination, sISCommCode, sDelTerms, sTrxType1, sTrxType2, sMode, sOrigin)
    End Sub

    Public Sub PopulateKey0() Implements IMTWTRAD.PopulateKey0
        ' Builds the full key from the values already in the current record, for example after
        ' setting the properties or after a Find, instead of from arguments.
        mData.WriteFullKeyFromRecord()
    End Sub

    Public Sub SearchByKey1(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String) Implements IMTWTRAD.SearchByKey1
        ' The short key is the first seven full-key parts without sOrigin, staged through
        ' WriteShortKey.
        mData.WriteShortKey(sAD, sDestination, sISCommCode, sDelTerms, sTrxType1, sTrxType2, sMode)
    End Sub

    Public Sub SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2Mode(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String) Implements IMTWTRAD.SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2Mode
        mData.WriteShortKey(sAD, sDestination, sISCommCode, sDelTerms, sTrxType1, sTrxType2, sMode)
    End Sub

    Public Sub PopulateKey1() Implements IMTWTRAD.PopulateKey1
        ' Builds the short key from the current record's values, matching the parts that
        ' SearchByKey1 takes.
        mData.WriteShortKeyFromRecord()
    End Sub

    ' ************************************************************************
    ' Low level BTRV function calls
    ' ************************************************************************

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWTRAD.FindLessOrEqual
        ' Every Find runs in two steps: the table call, then a reload of Datafile from GetRecord.
        ' The reload happens on failure too, so test the Boolean before reading the properties.
        FindLessOrEqual = mData.FindLessOrEqual(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWTRAD.FindLessThan
        FindLessThan = mData.FindLessThan(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWTRAD.FindLast
        FindLast = mData.FindLast(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWTRAD.FindPrevious
        FindPrevious = mData.FindPrevious(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWTRAD.FindExact
        ' The lock type passes straight through to mData; with the default btrLock.None, no lock
        ' is requested.
        FindExact = mData.FindExact(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWTRAD.FindNext
        FindNext = mData.FindNext(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWTRAD.FindFirst
        FindFirst = mData.FindFirst(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWTRAD.FindNearest
        FindNearest = mData.FindNearest(LockType)
        Datafile = mData.GetRecord()
    End Function

    ' ************************************************************************
    ' BTRV III functions
    ' ************************************************************************

    Public Function Update() As Boolean Implements IMTWTRAD.Update
        ' Update passes no record. Unlike InsertFromSimilarTable, it does not call SetRecord, and
        ' Datafile is not reloaded afterwards.
        Update = mData.Update
    End Function

    Public Function Insert() As Boolean Implements IMTWTRAD.Insert
        ' Inserts this object's own record by routing it through InsertFromSimilarTable with Me.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTWTRAD) As Boolean Implements IMTWTRAD.InsertFromSimilarTable
        ' Hands mData a clone of the source's record, not the source's Datafile itself. With Table
        ' set to Me this inserts the current record; with another MTWTRAD it copies that
        ' instance's row into this table.
        mData.SetRecord(Table.Datafile.Clone())
        InsertFromSimilarTable = mData.Insert
        ' The reload afterwards makes Datafile the record object that mData now holds, even when
        ' the insert failed.
        Datafile = mData.GetRecord()
    End Function

    Public Function Zap() As Boolean Implements IMTWTRAD.Zap
        ' Zap returns the table's result, and Datafile is not reloaded here.
        Zap = mData.Zap()
    End Function

#Region " Initialise and other class code "

    ' Constructors when used in a .net dll
    Public Sub New()
        MyBase.New()
        Try
            ' The table is created and Datafile is taken from it before any Open, so Clone can
            ' copy a buffer into a new instance that was never opened.
            mData = New WtrTradeTable
            Datafile = mData.GetRecord()
        Catch ex As Exception
            Throw ex
        End Try


    End Sub

#End Region

End Class
