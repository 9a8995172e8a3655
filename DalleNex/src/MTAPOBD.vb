Public Class MTAPOBD

    Implements IMTAPOBD
#Region "Constructors & Destructors"

    ''' -----------------------------------------------------------------------------
    ''' Create a new instance of the record
    ''' -----------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        Try
            ' The table object must exist first, because the record on the next line comes from
            ' its CurrentRecord.
            mMyDAO = New PurchaseOrderLineTable
            mMyData = mMyDAO.CurrentRecord

        Catch E As Exception

            ' Any failure goes to the caller, so construction either completes both assignments or
            ' yields no instance.
            Throw E

        End Try
    End Sub

#End Region

#Region "Public Properties"

    Public Property lPONum() As Integer Implements IMTAPOBD.lPONum
        Get
            Return mMyData.lPONum
        End Get
        Set(ByVal Value As Integer)
            ' Setting a field makes no file call. The value reaches the file only through a later
            ' Update or Insert.
            mMyData.lPONum = Value
        End Set
    End Property

    Public Property iLine() As Short Implements IMTAPOBD.iLine
        Get
            Return mMyData.iLine
        End Get
        Set(ByVal Value As Short)
            ' iLine is a Short, so line numbers in this field go up to 32767.
            mMyData.iLine = Value
        End Set
    End Property

    Public Property sPCode() As String Implements IMTAPOBD.sPCode
        Get
            Return mMyData.sPCode
        End Get
        Set(ByVal Value As String)
            mMyData.sPCode = Value
        End Set
    End Property

    Public Property sANACode() As String Implements IMTAPOBD.sANACode
        Get
            Return mMyData.sANACode
        End Get
        Set(ByVal Value As String)
            mMyData.sANACode = Value
        End Set
    End Property

    Public Property sSuppPCode() As String Implements IMTAPOBD.sSuppPCode
        Get
            Return mMyData.sSuppPCode
        End Get
        Set(ByVal Value As String)
            mMyData.sSuppPCode = Value
        End Set
    End Property

    Public Property dPODate() As Integer Implements IMTAPOBD.dPODate
        Get
            Return mMyData.dPODate
        End Get
        Set(ByVal Value As Integer)
            ' Dates are held as Integer and pass through unchanged; no conversion happens in this
            ' wrapper.
            mMyData.dPODate = Value
        End Set
    End Property

    Public Property sngOrdQty() As Single Implements IMTAPOBD.sngOrdQty
        Get
            Return mMyData.sngOrdQty
        End Get
        Set(ByVal Value As Single)
            ' Quantities are Single, which keeps about seven significant digits. For example,
            ' 1234567.8 cannot be held and is stored as 1234567.75.
            mMyData.sngOrdQty = Value
        End Set
    End Property

    Public Property cUnitPrice() As Decimal Implements IMTAPOBD.cUnitPrice
        Get
            Return mMyData.cUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            ' Money fields are Decimal, so amounts such as 0.10 are held exactly, unlike the
            ' Single quantities.
            mMyData.cUnitPrice = Value
        End Set
    End Property

    Public Property sngGrWeight() As Single Implements IMTAPOBD.sngGrWeight
        Get
            Return mMyData.sngGrWeight
        End Get
        Set(ByVal Value As Single)
            mMyData.sngGrWeight = Value
        End Set
    End Property

    Public Property sngDiscPerc() As Single Implements IMTAPOBD.sngDiscPerc
        Get
            Return mMyData.sngDiscPerc
        End Get
        Set(ByVal Value As Single)
            ' The percentage is held as a Single, so 2.5 is exact but 2.55 is stored as the
            ' nearest Single value.
            mMyData.sngDiscPerc = Value
        End Set
    End Property

    Public Property cDiscAmt() As Decimal Implements IMTAPOBD.cDiscAmt
        Get
            Return mMyData.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cDiscAmt = Value
        End Set
    End Property

    Public Property iDefVATRate() As Short Implements IMTAPOBD.iDefVATRate
        Get
            Return mMyData.iDefVATRate
        End Get
        Set(ByVal Value As Short)
            mMyData.iDefVATRate = Value
        End Set
    End Property

    Public Property iVATRate() As Short Implements IMTAPOBD.iVATRate
        Get
            Return mMyData.iVATRate
        End Get
        Set(ByVal Value As Short)
            mMyData.iVATRate = Value
        End Set
    End Property

    Public Property cNetAmt() As Decimal Implements IMTAPOBD.cNetAmt
        Get
            Return mMyData.cNetAmt
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cNetAmt = Value
        End Set
    End Property

    Public Property cVATAmt() As Decimal Implements IMTAPOBD.cVATAmt
        Get
            Return mMyData.cVATAmt
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cVATAmt = Value
        End Set
    End Property

    Public Property sDesc() As String Implements IMTAPOBD.sDesc
        Get
            Return mMyData.sDesc
        End Get
        Set(ByVal Value As String)
            mMyData.sDesc = Value
        End Set
    End Property

    Public Property sngBOQty() As Single Implements IMTAPOBD.sngBOQty
        Get
            Return mMyData.sngBOQty
        End Get
        Set(ByVal Value As Single)
            mMyData.sngBOQty = Value
        End Set
    End Property

    Public Property sngRecQty() As Single Implements IMTAPOBD.sngRecQty
        Get
            Return mMyData.sngRecQty
        End Get
        Set(ByVal Value As Single)
            mMyData.sngRecQty = Value
        End Set
    End Property

    Public Property sngInvQty() As Single Implements IMTAPOBD.sngInvQty
        Get
            Return mMyData.sngInvQty
        End Get
        Set(ByVal Value As Single)
            mMyData.sngInvQty = Value
        End Set
    End Property

    Public Property sngRecdTDQty() As Single Implements IMTAPOBD.sngRecdTDQty
        Get
            Return mMyData.sngRecdTDQty
        End Get
        Set(ByVal Value As Single)
            mMyData.sngRecdTDQty = Value
        End Set
    End Property

    Public Property sngInvdTDQty() As Single Implements IMTAPOBD.sngInvdTDQty
        Get
            Return mMyData.sngInvdTDQty
        End Get
        Set(ByVal Value As Single)
            mMyData.sngInvdTDQty = Value
        End Set
    End Property

    Public Property cInvPPU() As Decimal Implements IMTAPOBD.cInvPPU
        Get
            Return mMyData.cInvPPU
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cInvPPU = Value
        End Set
    End Property

    Public Property sStatus() As String Implements IMTAPOBD.sStatus
        Get
            Return mMyData.sStatus
        End Get
        Set(ByVal Value As String)
            mMyData.sStatus = Value
        End Set
    End Property

    Public Property sComplete() As String Implements IMTAPOBD.sComplete
        Get
            Return mMyData.sComplete
        End Get
        Set(ByVal Value As String)
            mMyData.sComplete = Value
        End Set
    End Property

    Public Property sCostCentre() As String Implements IMTAPOBD.sCostCentre
        Get
            Return mMyData.sCostCentre
        End Get
        Set(ByVal Value As String)
            mMyData.sCostCentre = Value
        End Set
    End Property

    Public Property sISCommCode() As String Implements IMTAPOBD.sISCommCode
        Get
            Return mMyData.sISCommCode
        End Get
        Set(ByVal Value As String)
            mMyData.sISCommCode = Value
        End Set
    End Property

    Public Property sOrigin() As String Implements IMTAPOBD.sOrigin
        Get
            Return mMyData.sOrigin
        End Get
        Set(ByVal Value As String)
            mMyData.sOrigin = Value
        End Set
    End Property

    Public Property sGMV() As String Implements IMTAPOBD.sGMV
        Get
            Return mMyData.sGMV
        End Get
        Set(ByVal Value As String)
            mMyData.sGMV = Value
        End Set
    End Property

    Public Property lIntraKey() As Integer Implements IMTAPOBD.lIntraKey
        Get
            Return mMyData.lIntraKey
        End Get
        Set(ByVal Value As Integer)
            mMyData.lIntraKey = Value
        End Set
    End Property

    Public Property dExpRecDate() As Integer Implements IMTAPOBD.dExpRecDate
        Get
            Return mMyData.dExpRecDate
        End Get
        Set(ByVal Value As Integer)
            mMyData.dExpRecDate = Value
        End Set
    End Property

    Public Property dRevRecDate() As Integer Implements IMTAPOBD.dRevRecDate
        Get
            Return mMyData.dRevRecDate
        End Get
        Set(ByVal Value As Integer)
            mMyData.dRevRecDate = Value
        End Set
    End Property

    Public Property cInvNet() As Decimal Implements IMTAPOBD.cInvNet
        Get
            Return mMyData.cInvNet
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cInvNet = Value
        End Set
    End Property

    Public Property sngUnitsClear() As Single Implements IMTAPOBD.sngUnitsClear
        Get
            Return mMyData.sngUnitsClear
        End Get
        Set(ByVal Value As Single)
            mMyData.sngUnitsClear = Value
        End Set
    End Property

    Public Property sUnused() As String Implements IMTAPOBD.sUnused
        Get
            Return mMyData.sUnused
        End Get
        Set(ByVal Value As String)
            mMyData.sUnused = Value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' -----------------------------------------------------------------------------
    ''' Check if the data structure matches the length of the record in the file.
    ''' -----------------------------------------------------------------------------
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPOBD.RecordLengthIsValid
        ' True only when the table's record length equals the position mMyData reports. For
        ' example, a length of 200 against a position of 196 gives False.
        Return (mMyDAO.Length = mMyData.GetPosition())
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Returns the last error happened with the file operations
    ''' (open, update, insert, reindex, ...)
    ''' -----------------------------------------------------------------------------
    Public Function GetLastError() As Integer Implements IMTAPOBD.GetLastError
        Return mMyDAO.GetLastError()
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Creates a new instance of this class holding a copy of the current record,
    ''' so that more than one record can be kept on the same file at the same time.
    ''' -----------------------------------------------------------------------------
    Public Function Clone() As IMTAPOBD Implements IMTAPOBD.Clone
        ' The new instance builds a fresh table object and Open is never called on it here. The
        ' copy carries field values only, so file operations on it need their own Open first.
        Dim ret As New MTAPOBD
        ' Fills the new instance's own record buffer from this one. ret.mMyData stays the record
        ' obtained from the clone's table object.
        ret.mMyData._recordBuffer2.CopyFrom(mMyData._recordBuffer2)
        Return (ret)
    End Function

    Public Function CRC() As Integer Implements IMTAPOBD.CRC
        ' Returns the record's buffer checksum, which mMyData.RecordLength computes despite its
        ' name, so a change to the record's contents changes the value.
        Return mMyData.RecordLength()
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Return the Table Name
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property TableName() As String Implements IMTAPOBD.TableName
        Get
            Return mMyDAO.TableName
        End Get
    End Property
    ''' -----------------------------------------------------------------------------
    ''' Return the number of the records in the file
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Count() As Integer Implements IMTAPOBD.Count
        Get
            Return mMyDAO.Count
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' Return the length of the record
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Length() As Integer Implements IMTAPOBD.Length
        Get
            Return mMyDAO.Length
        End Get
    End Property
    ''' -----------------------------------------------------------------------------
    ''' ReIndex: Reindexes the physical file directly.
    ''' -----------------------------------------------------------------------------
    Public Function ReIndex() As Boolean Implements IMTAPOBD.ReIndex
        Return (mMyDAO.ReIndex())
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Open: opens the table and makes the file available.
    ''' Parameters:
    '''   DataPath - is the path to the file. The file name is not included.
    '''   FileName - is the name of the file to open without the path.
    ''' -----------------------------------------------------------------------------
    Public Function Open(ByVal DataPath As String, _
                         Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPOBD.Open
        ' DataPath is the folder only. An empty FileName and the defaults Normal and eTrxNone are
        ' handed on unchanged.
        Return mMyDAO.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Close: closes the table.
    ''' -----------------------------------------------------------------------------
    Public Function Close() As Boolean Implements IMTAPOBD.Close
        Return mMyDAO.Close
    End Function
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey0: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: lPONum as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey0(ByVal lPONum As Integer) Implements IMTAPOBD.SearchByKey0
        ' Sets the key only; nothing is read and mMyData keeps its values until a Find function
        ' runs.
        mMyDAO.WriteKeyPoNumber(lPONum)
    End Sub
    ''' Alias See Also SearchByKey0
    Public Overloads Sub SearchByPONum(ByVal lPONum As Integer) Implements IMTAPOBD.SearchByPONum
        ' Same call as SearchByKey0, so change both together to keep the alias in step.
        mMyDAO.WriteKeyPoNumber(lPONum)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey0: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey0() Implements IMTAPOBD.PopulateKey0
        ' Fills key 0 from the record currently held, so read or edit the record before calling
        ' it.
        mMyDAO.WriteCurrentKey()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey1: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: lPONum as System.Int32
    ''' iLine as System.Int16
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey1(ByVal lPONum As Integer, ByVal iLine As Short) Implements IMTAPOBD.SearchByKey1
        ' Key parts are lPONum then iLine. Key 0 uses lPONum alone, so among these keys only this
        ' one separates the lines of one order.
        mMyDAO.WriteKeyPoNumberLine(lPONum, iLine)
    End Sub
    ''' Alias See Also SearchByKey1
    Public Overloads Sub SearchByPONumLine(ByVal lPONum As Integer, ByVal iLine As Short) Implements IMTAPOBD.SearchByPONumLine
        mMyDAO.WriteKeyPoNumberLine(lPONum, iLine)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey1: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey1() Implements IMTAPOBD.PopulateKey1
        mMyDAO.PutCurrentKeyLine()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey2: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: sComplete as System.String
    ''' sPCode as System.String
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey2(ByVal sComplete As String, ByVal sPCode As String) Implements IMTAPOBD.SearchByKey2
        ' Key parts are sComplete then sPCode. Both strings are handed on as given, with no
        ' trimming or padding in this wrapper.
        mMyDAO.WriteKeyCompletePCode(sComplete, sPCode)
    End Sub
    ''' Alias See Also SearchByKey2
    Public Overloads Sub SearchByCompletePCode(ByVal sComplete As String, ByVal sPCode As String) Implements IMTAPOBD.SearchByCompletePCode
        mMyDAO.WriteKeyCompletePCode(sComplete, sPCode)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey2: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey2() Implements IMTAPOBD.PopulateKey2
        mMyDAO.WriteCurrentCompletePCode()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey3: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: sPCode as System.String
    ''' dPODate as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey3(ByVal sPCode As String, ByVal dPODate As Integer) Implements IMTAPOBD.SearchByKey3
        ' Key parts are sPCode then dPODate. The date goes through as the same Integer the dPODate
        ' property holds.
        mMyDAO.WriteKeyPCodeNumber(sPCode, dPODate)
    End Sub
    ''' Alias See Also SearchByKey3
    Public Overloads Sub SearchByPCodePODate(ByVal sPCode As String, ByVal dPODate As Integer) Implements IMTAPOBD.SearchByPCodePODate
        mMyDAO.WriteKeyPCodeNumber(sPCode, dPODate)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey3: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey3() Implements IMTAPOBD.PopulateKey3
        mMyDAO.WriteCurrentPCodeDate()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey4: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: sPCode as System.String
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey4(ByVal sPCode As String) Implements IMTAPOBD.SearchByKey4
        ' Keys on sPCode alone, the first part of key 3, so a search here ignores the date.
        mMyDAO.WriteKeyPCode(sPCode)
    End Sub
    ''' Alias See Also SearchByKey4
    Public Overloads Sub SearchByPCode(ByVal sPCode As String) Implements IMTAPOBD.SearchByPCode
        mMyDAO.WriteKeyPCode(sPCode)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey4: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey4() Implements IMTAPOBD.PopulateKey4
        mMyDAO.WriteCurrentPCode()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' Record navigation on the current key. Each function returns TRUE when
    ''' the operation succeeded and refreshes the record data afterwards.
    '''
    ''' FindLessOrEqual: positions on the first record less or equal the searched one.
    ''' FindLessThan:    positions on the first record less than the searched one.
    ''' FindLast:        positions on the last record of the file.
    ''' FindPrevious:    gets the previous record.
    ''' FindExact:       positions on the record equal to the searched one.
    ''' FindNext:        gets the next record.
    ''' FindFirst:       positions on the first record of the file.
    ''' FindNearest:     positions on the nearest record following the searched one.
    ''' -----------------------------------------------------------------------------
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindLessOrEqual
        ' LockType defaults to btrLock.None, so the record is requested without a lock unless the
        ' caller asks for one.
        Dim ret As Boolean = mMyDAO.FindLessOrEqual(LockType)
        ' The record is re-read even when the find fails, so test the return value first. On False
        ' the fields show whatever record the table object holds at that point.
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindLessThan
        Dim ret As Boolean = mMyDAO.FindLessThan(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindLast
        Dim ret As Boolean = mMyDAO.FindLast(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindPrevious
        Dim ret As Boolean = mMyDAO.FindPrevious(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindExact
        Dim ret As Boolean = mMyDAO.FindExact(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindNext
        ' Same rule as above: mMyData is replaced even when False is returned, so loops should
        ' stop on the return value rather than on field contents.
        Dim ret As Boolean = mMyDAO.FindNext(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindFirst
        Dim ret As Boolean = mMyDAO.FindFirst(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPOBD.FindNearest
        Dim ret As Boolean = mMyDAO.FindNearest(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Update: Updates the current record with the current values into the file.
    ''' -----------------------------------------------------------------------------
    Public Function Update() As Boolean Implements IMTAPOBD.Update
        ' mMyData is not re-read after the write, whether or not it succeeds.
        Return (mMyDAO.Update())
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Insert: Inserts the current record with the current values into the file.
    ''' -----------------------------------------------------------------------------
    Public Overloads Function Insert() As Boolean Implements IMTAPOBD.Insert
        Return (InsertFromSimilarTable(Me))
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Inserts a copy of the record of the given table into the file.
    ''' -----------------------------------------------------------------------------
    Public Overloads Function InsertFromSimilarTable(ByVal Table As MTAPOBD) As Boolean Implements IMTAPOBD.InsertFromSimilarTable
        ' Only the record of Table is used and its table object is never touched, so the source
        ' may be a wrapper opened on another file, or this same instance, as Insert does when it
        ' passes Me. What gets bound is the result of Clone on that record, not Table's own
        ' mMyData object.
        mMyDAO.SetCurrentRecord(Table.mMyData.Clone())
        Dim ret As Boolean = mMyDAO.Insert()
        ' The record is re-read whether the insert succeeded or not. A False result still replaces
        ' mMyData, so check it before trusting the fields.
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Zap: Deletes the current record.
    ''' -----------------------------------------------------------------------------
    Public Function Zap() As Boolean Implements IMTAPOBD.Zap
        ' Deletes the record the table object holds and does not re-read mMyData, so the fields
        ' still show the deleted line afterwards.
        Return (mMyDAO.Zap)
    End Function

#End Region

#Region "Public Members"

    Private mMyDAO As PurchaseOrderLineTable
    ''' <summary>
    ''' Friend, so code elsewhere in the assembly can read or replace the record directly, bypassing
    ''' these properties.
    ''' </summary>
    Friend mMyData As PurchaseOrderLineRecord

#End Region
End Class
