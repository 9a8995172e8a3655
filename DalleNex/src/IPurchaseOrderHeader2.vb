''' <summary>
''' Gives typed access to one purchase-order header record and the keyed table behind it, so callers
''' can read and set fields, choose a search key, move through the file, and insert, update or
''' delete rows. Field properties read and write mMyData, while every file operation goes through
''' mMyDAO. The usual order is Open, then a SearchByKeyN or PopulateKeyN call to set the key, then a
''' Find call, which reloads mMyData from the table's current record so the properties show the row
''' just reached. Insert hands a clone of a record to the table, and Clone copies the raw record
''' buffer into a separately constructed instance.
''' </summary>
Public Class IPurchaseOrderHeader2

    Implements IPurchaseOrderHeader
#Region "Constructors & Destructors"

    ''' -----------------------------------------------------------------------------
    ''' Create a new instance of the record
    ''' -----------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        Try
            ' The table object must exist before mMyData can be set, because the record is taken
            ' from its CurrentRecord, and every property and method in the class dereferences one
            ' of these two fields.
            mMyDAO = New PurchaseOrderHeaderTable
            ' A new instance exposes the table's current record right away, before any Open or
            ' Find, so properties can be set on it and then written with Insert.
            mMyData = mMyDAO.CurrentRecord

        Catch E As Exception

            ' Any exception from building the table or reading its record goes back to the caller,
            ' so construction either finishes with both fields set or does not finish at all.
            Throw E

        End Try
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Like every field property in the class, sCode passes the value straight to mMyData with no
    ''' trimming, padding, length or range check, and setting it makes no file call; any limits on
    ''' size or format are kept by the record type. sCode is also the first part of keys 0, 1 and 6.
    ''' </summary>
    Public Property sCode() As String Implements IPurchaseOrderHeader.sCode
        Get
            Return mMyData.sCode
        End Get
        Set(ByVal Value As String)
            mMyData.sCode = Value
        End Set
    End Property

    ''' <summary>
    ''' sStatus is one of the two values that SearchByKey2 takes, paired with lPONum, so changing it
    ''' on a record affects where that record sorts on key 2.
    ''' </summary>
    Public Property sStatus() As String Implements IPurchaseOrderHeader.sStatus
        Get
            Return mMyData.sStatus
        End Get
        Set(ByVal Value As String)
            mMyData.sStatus = Value
        End Set
    End Property

    Public Property sComplete() As String Implements IPurchaseOrderHeader.sComplete
        Get
            Return mMyData.sComplete
        End Get
        Set(ByVal Value As String)
            mMyData.sComplete = Value
        End Set
    End Property

    ''' <summary>
    ''' lPONum appears in more search keys than any other field: on its own in key 3, and paired in
    ''' keys 2, 6 and 7.
    ''' </summary>
    Public Property lPONum() As Integer Implements IPurchaseOrderHeader.lPONum
        Get
            Return mMyData.lPONum
        End Get
        Set(ByVal Value As Integer)
            mMyData.lPONum = Value
        End Set
    End Property

    ''' <summary>
    ''' The order date is stored as an Integer and passed through unchanged; keys 1 and 4 take it as
    ''' their date part.
    ''' </summary>
    Public Property dPODate() As Integer Implements IPurchaseOrderHeader.dPODate
        Get
            Return mMyData.dPODate
        End Get
        Set(ByVal Value As Integer)
            mMyData.dPODate = Value
        End Set
    End Property

    Public Property dLstInv() As Integer Implements IPurchaseOrderHeader.dLstInv
        Get
            Return mMyData.dLstInv
        End Get
        Set(ByVal Value As Integer)
            mMyData.dLstInv = Value
        End Set
    End Property

    Public Property dExpRecDate() As Integer Implements IPurchaseOrderHeader.dExpRecDate
        Get
            Return mMyData.dExpRecDate
        End Get
        Set(ByVal Value As Integer)
            mMyData.dExpRecDate = Value
        End Set
    End Property

    Public Property sSupName() As String Implements IPurchaseOrderHeader.sSupName
        Get
            Return mMyData.sSupName
        End Get
        Set(ByVal Value As String)
            mMyData.sSupName = Value
        End Set
    End Property

    ''' <summary>
    ''' The index x goes straight to the record's sSupAddr member without a check here, so the valid
    ''' range and what happens outside it are decided by mMyData.
    ''' </summary>
    Public Property sSupAddr(ByVal x As Integer) As String Implements IPurchaseOrderHeader.sSupAddr
        Get
            Return mMyData.sSupAddr(x)
        End Get
        Set(ByVal Value As String)
            mMyData.sSupAddr(x) = Value
        End Set
    End Property

    ''' <summary>
    ''' The remaining supplier fields (post code, country, email, contact, EC code) are plain
    ''' pass-throughs, with no link between them and the indexed address lines above.
    ''' </summary>
    Public Property sSupPostCode() As String Implements IPurchaseOrderHeader.sSupPostCode
        Get
            Return mMyData.sSupPostCode
        End Get
        Set(ByVal Value As String)
            mMyData.sSupPostCode = Value
        End Set
    End Property

    Public Property sSupCountry() As String Implements IPurchaseOrderHeader.sSupCountry
        Get
            Return mMyData.sSupCountry
        End Get
        Set(ByVal Value As String)
            mMyData.sSupCountry = Value
        End Set
    End Property

    Public Property sSupEmail() As String Implements IPurchaseOrderHeader.sSupEmail
        Get
            Return mMyData.sSupEmail
        End Get
        Set(ByVal Value As String)
            mMyData.sSupEmail = Value
        End Set
    End Property

    Public Property sSupContact() As String Implements IPurchaseOrderHeader.sSupContact
        Get
            Return mMyData.sSupContact
        End Get
        Set(ByVal Value As String)
            mMyData.sSupContact = Value
        End Set
    End Property

    Public Property sSupECCode() As String Implements IPurchaseOrderHeader.sSupECCode
        Get
            Return mMyData.sSupECCode
        End Get
        Set(ByVal Value As String)
            mMyData.sSupECCode = Value
        End Set
    End Property

    ''' <summary>
    ''' The ship-to fields mirror the supplier fields one for one, including an indexed address
    ''' member further down.
    ''' </summary>
    Public Property sShpCode() As String Implements IPurchaseOrderHeader.sShpCode
        Get
            Return mMyData.sShpCode
        End Get
        Set(ByVal Value As String)
            mMyData.sShpCode = Value
        End Set
    End Property

    Public Property sShpName() As String Implements IPurchaseOrderHeader.sShpName
        Get
            Return mMyData.sShpName
        End Get
        Set(ByVal Value As String)
            mMyData.sShpName = Value
        End Set
    End Property

    ''' <summary>
    ''' As with sSupAddr, x is not checked here; its range is whatever the record's sShpAddr member
    ''' accepts.
    ''' </summary>
    Public Property sShpAddr(ByVal x As Integer) As String Implements IPurchaseOrderHeader.sShpAddr
        Get
            Return mMyData.sShpAddr(x)
        End Get
        Set(ByVal Value As String)
            mMyData.sShpAddr(x) = Value
        End Set
    End Property

    Public Property sShpPostCode() As String Implements IPurchaseOrderHeader.sShpPostCode
        Get
            Return mMyData.sShpPostCode
        End Get
        Set(ByVal Value As String)
            mMyData.sShpPostCode = Value
        End Set
    End Property

    Public Property sShpCountry() As String Implements IPurchaseOrderHeader.sShpCountry
        Get
            Return mMyData.sShpCountry
        End Get
        Set(ByVal Value As String)
            mMyData.sShpCountry = Value
        End Set
    End Property

    Public Property sShpEmail() As String Implements IPurchaseOrderHeader.sShpEmail
        Get
            Return mMyData.sShpEmail
        End Get
        Set(ByVal Value As String)
            mMyData.sShpEmail = Value
        End Set
    End Property

    Public Property sShpContact() As String Implements IPurchaseOrderHeader.sShpContact
        Get
            Return mMyData.sShpContact
        End Get
        Set(ByVal Value As String)
            mMyData.sShpContact = Value
        End Set
    End Property

    Public Property sShpECCode() As String Implements IPurchaseOrderHeader.sShpECCode
        Get
            Return mMyData.sShpECCode
        End Get
        Set(ByVal Value As String)
            mMyData.sShpECCode = Value
        End Set
    End Property

    ''' <summary>
    ''' iCopies is a Short, so a value above 32767 cannot be assigned to it at all.
    ''' </summary>
    Public Property iCopies() As Short Implements IPurchaseOrderHeader.iCopies
        Get
            Return mMyData.iCopies
        End Get
        Set(ByVal Value As Short)
            mMyData.iCopies = Value
        End Set
    End Property

    Public Property sDesc() As String Implements IPurchaseOrderHeader.sDesc
        Get
            Return mMyData.sDesc
        End Get
        Set(ByVal Value As String)
            mMyData.sDesc = Value
        End Set
    End Property

    Public Property sSuppord() As String Implements IPurchaseOrderHeader.sSuppord
        Get
            Return mMyData.sSuppord
        End Get
        Set(ByVal Value As String)
            mMyData.sSuppord = Value
        End Set
    End Property

    Public Property sShipVia() As String Implements IPurchaseOrderHeader.sShipVia
        Get
            Return mMyData.sShipVia
        End Get
        Set(ByVal Value As String)
            mMyData.sShipVia = Value
        End Set
    End Property

    Public Property sVATType() As String Implements IPurchaseOrderHeader.sVATType
        Get
            Return mMyData.sVATType
        End Get
        Set(ByVal Value As String)
            mMyData.sVATType = Value
        End Set
    End Property

    Public Property iDiscDays() As Short Implements IPurchaseOrderHeader.iDiscDays
        Get
            Return mMyData.iDiscDays
        End Get
        Set(ByVal Value As Short)
            mMyData.iDiscDays = Value
        End Set
    End Property

    Public Property sGarbage() As String Implements IPurchaseOrderHeader.sGarbage
        Get
            Return mMyData.sGarbage
        End Get
        Set(ByVal Value As String)
            mMyData.sGarbage = Value
        End Set
    End Property

    ''' <summary>
    ''' Discount percentages are Single, unlike the Decimal money amounts, so values such as 2.5 may
    ''' not be held exactly.
    ''' </summary>
    Public Property sngDiscPerc() As Single Implements IPurchaseOrderHeader.sngDiscPerc
        Get
            Return mMyData.sngDiscPerc
        End Get
        Set(ByVal Value As Single)
            mMyData.sngDiscPerc = Value
        End Set
    End Property

    Public Property dInvDate() As Integer Implements IPurchaseOrderHeader.dInvDate
        Get
            Return mMyData.dInvDate
        End Get
        Set(ByVal Value As Integer)
            mMyData.dInvDate = Value
        End Set
    End Property

    Public Property sInvNum() As String Implements IPurchaseOrderHeader.sInvNum
        Get
            Return mMyData.sInvNum
        End Get
        Set(ByVal Value As String)
            mMyData.sInvNum = Value
        End Set
    End Property

    Public Property sngInvDiscPerc() As Single Implements IPurchaseOrderHeader.sngInvDiscPerc
        Get
            Return mMyData.sngInvDiscPerc
        End Get
        Set(ByVal Value As Single)
            mMyData.sngInvDiscPerc = Value
        End Set
    End Property

    Public Property iInvDiscDays() As Short Implements IPurchaseOrderHeader.iInvDiscDays
        Get
            Return mMyData.iInvDiscDays
        End Get
        Set(ByVal Value As Short)
            mMyData.iInvDiscDays = Value
        End Set
    End Property

    Public Property iISDelMode() As Short Implements IPurchaseOrderHeader.iISDelMode
        Get
            Return mMyData.iISDelMode
        End Get
        Set(ByVal Value As Short)
            mMyData.iISDelMode = Value
        End Set
    End Property

    Public Property sISDelTerms() As String Implements IPurchaseOrderHeader.sISDelTerms
        Get
            Return mMyData.sISDelTerms
        End Get
        Set(ByVal Value As String)
            mMyData.sISDelTerms = Value
        End Set
    End Property

    ''' <summary>
    ''' sApproved is indexed like the address members, and the index is passed on unchecked.
    ''' </summary>
    Public Property sApproved(ByVal x As Integer) As String Implements IPurchaseOrderHeader.sApproved
        Get
            Return mMyData.sApproved(x)
        End Get
        Set(ByVal Value As String)
            mMyData.sApproved(x) = Value
        End Set
    End Property

    ''' <summary>
    ''' cNetAmt and cVATAmt below take an index, so each holds several Decimal amounts rather than
    ''' one; no total is computed in this class.
    ''' </summary>
    Public Property cNetAmt(ByVal x As Integer) As Decimal Implements IPurchaseOrderHeader.cNetAmt
        Get
            Return mMyData.cNetAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cNetAmt(x) = Value
        End Set
    End Property

    Public Property cVATAmt(ByVal x As Integer) As Decimal Implements IPurchaseOrderHeader.cVATAmt
        Get
            Return mMyData.cVATAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cVATAmt(x) = Value
        End Set
    End Property

    ''' <summary>
    ''' cDiscAmt is a single Decimal, unlike the indexed net and VAT amounts above it.
    ''' </summary>
    Public Property cDiscAmt() As Decimal Implements IPurchaseOrderHeader.cDiscAmt
        Get
            Return mMyData.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cDiscAmt = Value
        End Set
    End Property

    Public Property cDiscAblAmt() As Decimal Implements IPurchaseOrderHeader.cDiscAblAmt
        Get
            Return mMyData.cDiscAblAmt
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cDiscAblAmt = Value
        End Set
    End Property

    Public Property dDiscDue() As Integer Implements IPurchaseOrderHeader.dDiscDue
        Get
            Return mMyData.dDiscDue
        End Get
        Set(ByVal Value As Integer)
            mMyData.dDiscDue = Value
        End Set
    End Property

    Public Property sCostCentre() As String Implements IPurchaseOrderHeader.sCostCentre
        Get
            Return mMyData.sCostCentre
        End Get
        Set(ByVal Value As String)
            mMyData.sCostCentre = Value
        End Set
    End Property

    Public Property sGS() As String Implements IPurchaseOrderHeader.sGS
        Get
            Return mMyData.sGS
        End Get
        Set(ByVal Value As String)
            mMyData.sGS = Value
        End Set
    End Property

    Public Property cServAmt() As Decimal Implements IPurchaseOrderHeader.cServAmt
        Get
            Return mMyData.cServAmt
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cServAmt = Value
        End Set
    End Property

    Public Property dBatchDate() As Integer Implements IPurchaseOrderHeader.dBatchDate
        Get
            Return mMyData.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            mMyData.dBatchDate = Value
        End Set
    End Property

    ''' <summary>
    ''' lBatch and dBatchDate are plain fields here; none of the search keys in this class takes
    ''' either of them.
    ''' </summary>
    Public Property lBatch() As Integer Implements IPurchaseOrderHeader.lBatch
        Get
            Return mMyData.lBatch
        End Get
        Set(ByVal Value As Integer)
            mMyData.lBatch = Value
        End Set
    End Property

    Public Property sInvComplete() As String Implements IPurchaseOrderHeader.sInvComplete
        Get
            Return mMyData.sInvComplete
        End Get
        Set(ByVal Value As String)
            mMyData.sInvComplete = Value
        End Set
    End Property

    Public Property sUserComplete() As String Implements IPurchaseOrderHeader.sUserComplete
        Get
            Return mMyData.sUserComplete
        End Get
        Set(ByVal Value As String)
            mMyData.sUserComplete = Value
        End Set
    End Property

    ''' <summary>
    ''' sOrderedBy is the only value for key 5, searched through SearchByKey5 or SearchByOrderedBy.
    ''' </summary>
    Public Property sOrderedBy() As String Implements IPurchaseOrderHeader.sOrderedBy
        Get
            Return mMyData.sOrderedBy
        End Get
        Set(ByVal Value As String)
            mMyData.sOrderedBy = Value
        End Set
    End Property

    Public Property sChgWho() As String Implements IPurchaseOrderHeader.sChgWho
        Get
            Return mMyData.sChgWho
        End Get
        Set(ByVal Value As String)
            mMyData.sChgWho = Value
        End Set
    End Property

    Public Property dChgDate() As Integer Implements IPurchaseOrderHeader.dChgDate
        Get
            Return mMyData.dChgDate
        End Get
        Set(ByVal Value As Integer)
            mMyData.dChgDate = Value
        End Set
    End Property

    Public Property lEDIVersion() As Integer Implements IPurchaseOrderHeader.lEDIVersion
        Get
            Return mMyData.lEDIVersion
        End Get
        Set(ByVal Value As Integer)
            mMyData.lEDIVersion = Value
        End Set
    End Property

    Public Property cOrdAmt() As Decimal Implements IPurchaseOrderHeader.cOrdAmt
        Get
            Return mMyData.cOrdAmt
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cOrdAmt = Value
        End Set
    End Property

    Public Property sTagCode() As String Implements IPurchaseOrderHeader.sTagCode
        Get
            Return mMyData.sTagCode
        End Get
        Set(ByVal Value As String)
            mMyData.sTagCode = Value
        End Set
    End Property

    Public Property sDropShipToCustomer() As String Implements IPurchaseOrderHeader.sDropShipToCustomer
        Get
            Return mMyData.sDropShipToCustomer
        End Get
        Set(ByVal Value As String)
            mMyData.sDropShipToCustomer = Value
        End Set
    End Property

    Public Property sDropShipCustCode() As String Implements IPurchaseOrderHeader.sDropShipCustCode
        Get
            Return mMyData.sDropShipCustCode
        End Get
        Set(ByVal Value As String)
            mMyData.sDropShipCustCode = Value
        End Set
    End Property

    ''' <summary>
    ''' sUnused is exposed like any other field and is copied along with the rest of the buffer by
    ''' Clone.
    ''' </summary>
    Public Property sUnused() As String Implements IPurchaseOrderHeader.sUnused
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
    Public Function RecordLengthIsValid() As Boolean Implements IPurchaseOrderHeader.RecordLengthIsValid
        ' True only when the table's record length equals the offset GetPosition reports for the
        ' record layout; for example a table length of 512 against a position of 508 gives False,
        ' which tells a caller that the field layout does not line up with the file.
        Return (mMyDAO.Length = mMyData.GetPosition())
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Returns the last error happened with the file operations
    ''' (open, update, insert, reindex, ...)
    ''' -----------------------------------------------------------------------------
    Public Function GetLastError() As Integer Implements IPurchaseOrderHeader.GetLastError
        ' The Find, Insert, Update, ReIndex and Zap methods return only a Boolean, so after a
        ' False this code from the table is the way to learn what went wrong.
        Return mMyDAO.GetLastError()
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Creates a new instance of this class holding a copy of the current record,
    ''' so that more than one record can be kept on the same file at the same time.
    ''' -----------------------------------------------------------------------------
    Public Function Clone() As IPurchaseOrderHeader Implements IPurchaseOrderHeader.Clone
        ' The new instance runs the full constructor, so it gets its own table object and record;
        ' Clone does not call Open on that table.
        Dim ret As New IPurchaseOrderHeader2
        ' Copies this record's buffer into the clone's buffer, so the clone starts with the same
        ' field values as this instance has now.
        ret.mMyData._recordBuffer2.CopyFrom(mMyData._recordBuffer2)
        ' Returned through the interface type, so callers need a cast to reach members that only
        ' IPurchaseOrderHeader2 has.
        Return (ret)
    End Function

    Public Function CRC() As Integer Implements IPurchaseOrderHeader.CRC
        ' Returns the record's buffer checksum, which mMyData.RecordLength computes despite its
        ' name, so a change to the header's contents changes the value.
        Return mMyData.RecordLength()
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Return the Table Name
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property TableName() As String Implements IPurchaseOrderHeader.TableName
        Get
            ' TableName, Count and Length all come from mMyDAO rather than mMyData, so they
            ' describe the file and its layout, not the record in hand.
            Return mMyDAO.TableName
        End Get
    End Property
    ''' -----------------------------------------------------------------------------
    ''' Return the number of the records in the file
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Count() As Integer Implements IPurchaseOrderHeader.Count
        Get
            Return mMyDAO.Count
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' Return the length of the record
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Length() As Integer Implements IPurchaseOrderHeader.Length
        Get
            Return mMyDAO.Length
        End Get
    End Property
    ''' -----------------------------------------------------------------------------
    ''' ReIndex: Reindexes the physical file directly.
    ''' -----------------------------------------------------------------------------
    Public Function ReIndex() As Boolean Implements IPurchaseOrderHeader.ReIndex
        ' The result is the table's own success flag; on False the detail is available from
        ' GetLastError.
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
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IPurchaseOrderHeader.Open
        ' All four arguments pass through unchanged; when omitted, OpenMode is btrOpen.Normal and
        ' TrxID is TransactionIds.eTrxNone.
        Return mMyDAO.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Close: closes the table.
    ''' -----------------------------------------------------------------------------
    Public Function Close() As Boolean Implements IPurchaseOrderHeader.Close
        ' Closing does not reset mMyData, so the properties still return the last loaded values
        ' afterwards.
        Return mMyDAO.Close
    End Function
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey0: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: sCode as System.String
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey0(ByVal sCode As String) Implements IPurchaseOrderHeader.SearchByKey0
        ' Only sets the key for the following Find calls; the cursor does not move and mMyData is
        ' unchanged until a Find method runs. SearchByCode below calls the same table method, so
        ' the two names can be used interchangeably.
        mMyDAO.WriteKeyCode(sCode)
    End Sub
    ''' Alias See Also SearchByKey0
    Public Overloads Sub SearchByCode(ByVal sCode As String) Implements IPurchaseOrderHeader.SearchByCode
        mMyDAO.WriteKeyCode(sCode)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey0: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey0() Implements IPurchaseOrderHeader.PopulateKey0
        ' Takes no argument, unlike SearchByKey0, so the key is built by the table itself rather
        ' than from a value passed in.
        mMyDAO.WriteCurrentCode()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey1: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: sCode as System.String
    ''' dPODate as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey1(ByVal sCode As String, ByVal dPODate As Integer) Implements IPurchaseOrderHeader.SearchByKey1
        ' Key 1 pairs sCode with the order date, so a FindFirst after setting it starts at the
        ' given code and date under that key's ordering.
        mMyDAO.WriteKeyCodePoNumber(sCode, dPODate)
    End Sub
    ''' Alias See Also SearchByKey1
    Public Overloads Sub SearchByCodePODate(ByVal sCode As String, ByVal dPODate As Integer) Implements IPurchaseOrderHeader.SearchByCodePODate
        ' Same table call as SearchByKey1; only the name differs.
        mMyDAO.WriteKeyCodePoNumber(sCode, dPODate)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey1: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey1() Implements IPurchaseOrderHeader.PopulateKey1
        ' Sets key 1 from the table's current state, as the other PopulateKeyN methods do for
        ' their keys.
        mMyDAO.PutCurrentCodeDate()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey2: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: sStatus as System.String
    ''' lPONum as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey2(ByVal sStatus As String, ByVal lPONum As Integer) Implements IPurchaseOrderHeader.SearchByKey2
        ' Key 2 orders by status and then order number, both supplied by the caller.
        mMyDAO.WriteKeyStatusPoNumber(sStatus, lPONum)
    End Sub
    ''' Alias See Also SearchByKey2
    Public Overloads Sub SearchByStatusPONum(ByVal sStatus As String, ByVal lPONum As Integer) Implements IPurchaseOrderHeader.SearchByStatusPONum
        mMyDAO.WriteKeyStatusPoNumber(sStatus, lPONum)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey2: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey2() Implements IPurchaseOrderHeader.PopulateKey2
        ' The key is filled by the table without arguments, so it reflects the table's own view of
        ' the current record.
        mMyDAO.WriteCurrentStatusPoNumber()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey3: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: lPONum as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey3(ByVal lPONum As Integer) Implements IPurchaseOrderHeader.SearchByKey3
        ' Key 3 takes the order number alone, which suits a FindExact lookup of a single order.
        mMyDAO.WriteKeyPoNumber(lPONum)
    End Sub
    ''' Alias See Also SearchByKey3
    Public Overloads Sub SearchByPONum(ByVal lPONum As Integer) Implements IPurchaseOrderHeader.SearchByPONum
        mMyDAO.WriteKeyPoNumber(lPONum)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey3: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey3() Implements IPurchaseOrderHeader.PopulateKey3
        ' Fills key 3 from the current record, for example before a FindNext that continues from
        ' the row already loaded.
        mMyDAO.WriteCurrentPoNumber()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey4: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: dPODate as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey4(ByVal dPODate As Integer) Implements IPurchaseOrderHeader.SearchByKey4
        ' Key 4 takes only a date; the value passes through unchanged, in the same Integer form
        ' the dPODate property uses.
        mMyDAO.WriteKeyDate(dPODate)
    End Sub
    ''' Alias See Also SearchByKey4
    Public Overloads Sub SearchByPODate(ByVal dPODate As Integer) Implements IPurchaseOrderHeader.SearchByPODate
        mMyDAO.WriteKeyDate(dPODate)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey4: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey4() Implements IPurchaseOrderHeader.PopulateKey4
        ' No argument: the table supplies the date part of key 4 itself.
        mMyDAO.WriteCurrentDate()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey5: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: sOrderedBy as System.String
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey5(ByVal sOrderedBy As String) Implements IPurchaseOrderHeader.SearchByKey5
        ' Key 5 takes only the orderer value, passed through as given.
        mMyDAO.WriteKeyOrderedBy(sOrderedBy)
    End Sub
    ''' Alias See Also SearchByKey5
    Public Overloads Sub SearchByOrderedBy(ByVal sOrderedBy As String) Implements IPurchaseOrderHeader.SearchByOrderedBy
        mMyDAO.WriteKeyOrderedBy(sOrderedBy)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey5: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey5() Implements IPurchaseOrderHeader.PopulateKey5
        ' Fills key 5 from the table's current record.
        mMyDAO.WriteCurrentOrderedBy()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey6: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: sCode as System.String
    ''' lPONum as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey6(ByVal sCode As String, ByVal lPONum As Integer) Implements IPurchaseOrderHeader.SearchByKey6
        ' Key 6 pairs sCode with the order number, unlike key 1, which pairs sCode with the date.
        mMyDAO.WriteKeyCodeNumber(sCode, lPONum)
    End Sub
    ''' Alias See Also SearchByKey6
    Public Overloads Sub SearchByCodePONum(ByVal sCode As String, ByVal lPONum As Integer) Implements IPurchaseOrderHeader.SearchByCodePONum
        mMyDAO.WriteKeyCodeNumber(sCode, lPONum)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey6: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey6() Implements IPurchaseOrderHeader.PopulateKey6
        ' Fills key 6 from the table's current record, as the other PopulateKeyN methods do.
        mMyDAO.WriteCurrentCodeNumber()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey7: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: sSuppord as System.String
    ''' lPONum as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey7(ByVal sSuppord As String, ByVal lPONum As Integer) Implements IPurchaseOrderHeader.SearchByKey7
        ' Key 7 pairs sSuppord with the order number; SearchBySuppordPONum below makes the same
        ' call.
        mMyDAO.WriteKeySuppliedCodeNumber(sSuppord, lPONum)
    End Sub
    ''' Alias See Also SearchByKey7
    Public Overloads Sub SearchBySuppordPONum(ByVal sSuppord As String, ByVal lPONum As Integer) Implements IPurchaseOrderHeader.SearchBySuppordPONum
        mMyDAO.WriteKeySuppliedCodeNumber(sSuppord, lPONum)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey7: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey7() Implements IPurchaseOrderHeader.PopulateKey7
        ' The last PopulateKeyN method; the table fills key 7 itself.
        mMyDAO.WriteCurrentSupplierNumber()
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
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPurchaseOrderHeader.FindLessOrEqual
        ' The result is stored before mMyData is reloaded, so the Boolean reports the table
        ' operation itself. The reload happens on success and failure alike, so after a False the
        ' properties show whatever record the table now holds and must not be read as a match.
        Dim ret As Boolean = mMyDAO.FindLessOrEqual(LockType)
        ' Without this reload the properties would keep returning the record from before the move,
        ' because they read mMyData only.
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPurchaseOrderHeader.FindLessThan
        ' LockType goes to the table unchanged and defaults to btrLock.None, so a read takes no
        ' lock unless the caller asks for one; the same holds for every Find method here.
        Dim ret As Boolean = mMyDAO.FindLessThan(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPurchaseOrderHeader.FindLast
        ' Works on whichever key was set last through a SearchByKeyN or PopulateKeyN call.
        Dim ret As Boolean = mMyDAO.FindLast(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPurchaseOrderHeader.FindPrevious
        ' Moves back one row on the current key from the table's present position, then reloads
        ' mMyData as the other Find methods do.
        Dim ret As Boolean = mMyDAO.FindPrevious(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPurchaseOrderHeader.FindExact
        ' Matches on the key values set by the last SearchByKeyN or PopulateKeyN call, so that
        ' call must come first for the result to mean anything.
        Dim ret As Boolean = mMyDAO.FindExact(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPurchaseOrderHeader.FindNext
        ' Repeated calls walk forward one row at a time; a loop typically stops when this returns
        ' False, at which point mMyData has still been reloaded.
        Dim ret As Boolean = mMyDAO.FindNext(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPurchaseOrderHeader.FindFirst
        ' Starts at the first row under the current key's ordering, so the same file can be walked
        ' in different orders by changing the key first.
        Dim ret As Boolean = mMyDAO.FindFirst(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPurchaseOrderHeader.FindNearest
        ' Unlike FindExact, this can succeed on a row whose key differs from the one searched, so
        ' compare the key fields after it returns True if an exact match matters.
        Dim ret As Boolean = mMyDAO.FindNearest(LockType)
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Update: Updates the current record with the current values into the file.
    ''' -----------------------------------------------------------------------------
    Public Function Update() As Boolean Implements IPurchaseOrderHeader.Update
        ' Unlike the Find methods and Insert, Update does not reload mMyData afterwards; the
        ' result is only the table's success flag.
        Return (mMyDAO.Update())
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Insert: Inserts the current record with the current values into the file.
    ''' -----------------------------------------------------------------------------
    Public Overloads Function Insert() As Boolean Implements IPurchaseOrderHeader.Insert
        ' Insert reuses InsertFromSimilarTable with Me, so there is one insert path whether the
        ' source record is this instance's or another's.
        Return (InsertFromSimilarTable(Me))
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Inserts a copy of the record of the given table into the file.
    ''' -----------------------------------------------------------------------------
    Public Overloads Function InsertFromSimilarTable(ByVal Table As IPurchaseOrderHeader2) As Boolean Implements IPurchaseOrderHeader.InsertFromSimilarTable
        ' Table.mMyData can be read because the field is Friend; Table must not be Nothing, since
        ' its field is dereferenced here, and Insert always passes Me. The table receives Clone()
        ' of that record rather than the record field itself.
        mMyDAO.SetCurrentRecord(Table.mMyData.Clone())
        ' The insert result is kept before the reload so that a failure is still reported even
        ' though mMyData is replaced next.
        Dim ret As Boolean = mMyDAO.Insert()
        ' After the insert, mMyData is replaced by the table's current record whatever the result,
        ' so the properties show what the table holds after the call.
        mMyData = mMyDAO.CurrentRecord
        Return ret
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Zap: Deletes the current record.
    ''' -----------------------------------------------------------------------------
    Public Function Zap() As Boolean Implements IPurchaseOrderHeader.Zap
        ' mMyData is not reloaded after a delete, so the properties go on returning the deleted
        ' record's values until the next Find or Insert.
        Return (mMyDAO.Zap)
    End Function

#End Region

#Region "Public Members"

    ''' <summary>
    ''' Kept private, so callers reach the file only through this class's methods, which keep
    ''' mMyData reloaded after Find and Insert.
    ''' </summary>
    Private mMyDAO As PurchaseOrderHeaderTable
    ''' <summary>
    ''' Friend rather than private so that Clone and InsertFromSimilarTable can reach another
    ''' instance's record; it is also reachable by any other code in the same assembly.
    ''' </summary>
    Friend mMyData As PurchaseOrderHeaderRecord

#End Region
End Class
