''' <summary>
''' Wraps one TransactionTable2 and exposes its current ledger transaction through typed properties.
''' Several interface names differ from the record field they map to, so check both when renaming.
''' </summary>
Public Class MTATRN
    Implements IMTATRN

    Private p_StructureObject As TransactionTable2
    ''' <summary>
    ''' TrnBuffer is reassigned from CurrentRecord in the constructor, after each Find and after
    ''' each insert. Friend access lets Clone and InsertFromSimilarTable reach another instance's
    ''' buffer.
    ''' </summary>
    Friend TrnBuffer As TransactionRecord

    Public Sub New()
        MyBase.New()
        Try
            p_StructureObject = New TransactionTable2
            ' The properties use TrnBuffer without a check, so a Nothing current record here would
            ' make every property throw NullReferenceException.
            TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
        Catch ex As Exception
            ' A constructor failure reaches the caller with the same exception type and message.
            Throw ex
        End Try
    End Sub
    ''' <summary>Gets or sets the Source attribute.</summary>
    ''' <value>String</value>
    Public Property sSource() As String Implements IMTATRN.sSource
        Get
            sSource = TrnBuffer.sSource
        End Get
        Set(ByVal value As String)
            TrnBuffer.sSource = value
        End Set
    End Property
    ''' <summary>Gets or sets the Code attribute.</summary>
    ''' <value>String</value>
    Public Property sCode() As String Implements IMTATRN.sCode
        Get
            ' sCode is key0 on its own. It also leads key1 and is the second segment of key7.
            sCode = TrnBuffer.sCode
        End Get
        Set(ByVal value As String)
            TrnBuffer.sCode = value
        End Set
    End Property
    ''' <summary>Gets or sets the NLAcct attribute.</summary>
    ''' <value>Integer</value>
    Public Property lNLAcct() As Integer Implements IMTATRN.lNLAcct
        Get
            ' The nominal account and department appear together in keys 1 and 2, and the account
            ' alone in key7. Editing them changes where the record falls on all three.
            lNLAcct = TrnBuffer.lNLAcct
        End Get
        Set(ByVal value As Integer)
            TrnBuffer.lNLAcct = value
        End Set
    End Property
    ''' <summary>Gets or sets the NLDept attribute.</summary>
    ''' <value>String</value>
    Public Property sNLDept() As String Implements IMTATRN.sNLDept
        Get
            sNLDept = TrnBuffer.sNLDept
        End Get
        Set(ByVal value As String)
            TrnBuffer.sNLDept = value
        End Set
    End Property
    ''' <summary>Gets or sets the EDI attribute.</summary>
    ''' <value>String</value>
    Public Property sEDI() As String Implements IMTATRN.sEDI
        Get
            ' sEDI maps to EdiFlag.
            sEDI = TrnBuffer.EdiFlag
        End Get
        Set(ByVal value As String)
            TrnBuffer.EdiFlag = value
        End Set
    End Property
    ''' <summary>Gets or sets the BatchDate attribute.</summary>
    ''' <value>Integer</value>
    Public Property dBatchDate() As Integer Implements IMTATRN.dBatchDate
        Get
            ' The batch date is an Integer passed through unconverted. It is a segment of keys 1,
            ' 2 and 7.
            dBatchDate = TrnBuffer.dBatchDate
        End Get
        Set(ByVal value As Integer)
            TrnBuffer.dBatchDate = value
        End Set
    End Property
    ''' <summary>Gets or sets the Batch attribute.</summary>
    ''' <value>Integer</value>
    Public Property lBatch() As Integer Implements IMTATRN.lBatch
        Get
            ' lBatch appears in keys 1, 2, 3 and 4, more than any other field.
            lBatch = TrnBuffer.lBatch
        End Get
        Set(ByVal value As Integer)
            TrnBuffer.lBatch = value
        End Set
    End Property
    ''' <summary>Gets or sets the Linum attribute.</summary>
    ''' <value>Short</value>
    Public Property iLinum() As Short Implements IMTATRN.iLinum
        Get
            ' iLinum is Short, so line numbers above 32767 cannot be stored. Converting 40000 to
            ' Short raises OverflowException under VB's default overflow checking. It pairs with
            ' lBatch in key3.
            iLinum = TrnBuffer.iLinum
        End Get
        Set(ByVal value As Short)
            TrnBuffer.iLinum = value
        End Set
    End Property
    ''' <summary>Gets or sets the Type attribute.</summary>
    ''' <value>String</value>
    Public Property sType() As String Implements IMTATRN.sType
        Get
            sType = TrnBuffer.sType
        End Get
        Set(ByVal value As String)
            TrnBuffer.sType = value
        End Set
    End Property
    ''' <summary>Gets or sets the SubType attribute.</summary>
    ''' <value>String</value>
    Public Property sSubType() As String Implements IMTATRN.sSubType
        Get
            sSubType = TrnBuffer.sSubType
        End Get
        Set(ByVal value As String)
            TrnBuffer.sSubType = value
        End Set
    End Property
    ''' <summary>Gets or sets the CurCode attribute.</summary>
    ''' <value>String</value>
    Public Property sCurCode() As String Implements IMTATRN.sCurCode
        Get
            sCurCode = TrnBuffer.sCurCode
        End Get
        Set(ByVal value As String)
            TrnBuffer.sCurCode = value
        End Set
    End Property
    ''' <summary>Gets or sets the CurSource attribute.</summary>
    ''' <value>String</value>
    Public Property sCurSource() As String Implements IMTATRN.sCurSource
        Get
            sCurSource = TrnBuffer.sCurSource
        End Get
        Set(ByVal value As String)
            TrnBuffer.sCurSource = value
        End Set
    End Property
    ''' <summary>Gets or sets the Rate attribute.</summary>
    ''' <value>Single</value>
    Public Property sngRate() As Single Implements IMTATRN.sngRate
        Get
            ' sngRate is a Single, unlike the Decimal amounts, and keeps about 7 significant
            ' digits. A rate of 1.23456789 is held as about 1.234568.
            sngRate = TrnBuffer.sngRate
        End Get
        Set(ByVal value As Single)
            TrnBuffer.sngRate = value
        End Set
    End Property
    ''' <summary>Gets or sets the Amt attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cAmt() As Decimal Implements IMTATRN.cAmt
        Get
            ' cAmt maps to Amount, and cFAmt maps to ForeignAmount. Both are Decimal, so no binary
            ' rounding occurs on the way through.
            cAmt = TrnBuffer.Amount
        End Get
        Set(ByVal value As Decimal)
            TrnBuffer.Amount = value
        End Set
    End Property
    ''' <summary>Gets or sets the FAmt attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cFAmt() As Decimal Implements IMTATRN.cFAmt
        Get
            cFAmt = TrnBuffer.ForeignAmount
        End Get
        Set(ByVal value As Decimal)
            TrnBuffer.ForeignAmount = value
        End Set
    End Property
    ''' <summary>Gets or sets the RBal attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cRBal() As Decimal Implements IMTATRN.cRBal
        Get
            ' cRBal maps to RemainingBalance and is passed through without being computed here.
            cRBal = TrnBuffer.RemainingBalance
        End Get
        Set(ByVal value As Decimal)
            TrnBuffer.RemainingBalance = value
        End Set
    End Property
    ''' <summary>Gets or sets the Reval attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cReval() As Decimal Implements IMTATRN.cReval
        Get
            cReval = TrnBuffer.cReval
        End Get
        Set(ByVal value As Decimal)
            TrnBuffer.cReval = value
        End Set
    End Property
    ''' <summary>Gets or sets the EMUAmt attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cEMUAmt() As Decimal Implements IMTATRN.cEMUAmt
        Get
            ' cEMUAmt maps to EmuAmount. The EMU rate below is a Single with the same precision
            ' limit as sngRate.
            cEMUAmt = TrnBuffer.EmuAmount
        End Get
        Set(ByVal value As Decimal)
            TrnBuffer.EmuAmount = value
        End Set
    End Property
    ''' <summary>Gets or sets the EMURate attribute.</summary>
    ''' <value>Single</value>
    Public Property sngEMURate() As Single Implements IMTATRN.sngEMURate
        Get
            sngEMURate = TrnBuffer.sngEMURate
        End Get
        Set(ByVal value As Single)
            TrnBuffer.sngEMURate = value
        End Set
    End Property
    ''' <summary>Gets or sets the Flag1 attribute.</summary>
    ''' <value>String</value>
    Public Property sFlag1() As String Implements IMTATRN.sFlag1
        Get
            sFlag1 = TrnBuffer.sFlag1
        End Get
        Set(ByVal value As String)
            TrnBuffer.sFlag1 = value
        End Set
    End Property
    ''' <summary>Gets or sets the Flag2 attribute.</summary>
    ''' <value>String</value>
    Public Property sFlag2() As String Implements IMTATRN.sFlag2
        Get
            sFlag2 = TrnBuffer.sFlag2
        End Get
        Set(ByVal value As String)
            TrnBuffer.sFlag2 = value
        End Set
    End Property
    ''' <summary>Gets or sets the InvNum attribute.</summary>
    ''' <value>String</value>
    Public Property sInvNum() As String Implements IMTATRN.sInvNum
        Get
            sInvNum = TrnBuffer.sInvNum
        End Get
        Set(ByVal value As String)
            TrnBuffer.sInvNum = value
        End Set
    End Property
    ''' <summary>Gets or sets the Desc attribute.</summary>
    ''' <value>String</value>
    Public Property sDesc() As String Implements IMTATRN.sDesc
        Get
            sDesc = TrnBuffer.sDesc
        End Get
        Set(ByVal value As String)
            TrnBuffer.sDesc = value
        End Set
    End Property
    ''' <summary>Gets or sets the Completed attribute.</summary>
    ''' <value>String</value>
    Public Property sCompleted() As String Implements IMTATRN.sCompleted
        Get
            ' sCompleted leads key7, ahead of code, nominal account and batch date.
            sCompleted = TrnBuffer.sCompleted
        End Get
        Set(ByVal value As String)
            TrnBuffer.sCompleted = value
        End Set
    End Property
    ''' <summary>Gets or sets the InvDate attribute.</summary>
    ''' <value>Integer</value>
    Public Property dInvDate() As Integer Implements IMTATRN.dInvDate
        Get
            dInvDate = TrnBuffer.dInvDate
        End Get
        Set(ByVal value As Integer)
            TrnBuffer.dInvDate = value
        End Set
    End Property
    ''' <summary>Gets or sets the OrdNum attribute.</summary>
    ''' <value>Integer</value>
    Public Property lOrdNum() As Integer Implements IMTATRN.lOrdNum
        Get
            lOrdNum = TrnBuffer.lOrdNum
        End Get
        Set(ByVal value As Integer)
            TrnBuffer.lOrdNum = value
        End Set
    End Property
    ''' <summary>Gets or sets the GMV attribute.</summary>
    ''' <value>String</value>
    Public Property sGMV() As String Implements IMTATRN.sGMV
        Get
            ' sGMV maps to Gmv, and sWho maps to Who.
            sGMV = TrnBuffer.Gmv
        End Get
        Set(ByVal value As String)
            TrnBuffer.Gmv = value
        End Set
    End Property
    ''' <summary>Gets or sets the ChgDate attribute.</summary>
    ''' <value>Integer</value>
    Public Property dChgDate() As Integer Implements IMTATRN.dChgDate
        Get
            dChgDate = TrnBuffer.dChgDate
        End Get
        Set(ByVal value As Integer)
            TrnBuffer.dChgDate = value
        End Set
    End Property
    ''' <summary>Gets or sets the Who attribute.</summary>
    ''' <value>String</value>
    Public Property sWho() As String Implements IMTATRN.sWho
        Get
            sWho = TrnBuffer.Who
        End Get
        Set(ByVal value As String)
            TrnBuffer.Who = value
        End Set
    End Property
    ''' <summary>Gets or sets the Reconciled attribute.</summary>
    ''' <value>String</value>
    Public Property sReconciled() As String Implements IMTATRN.sReconciled
        Get
            ' sReconciled leads key6. sReconRef is key5 on its own and the second segment of key6.
            sReconciled = TrnBuffer.sReconciled
        End Get
        Set(ByVal value As String)
            TrnBuffer.sReconciled = value
        End Set
    End Property
    ''' <summary>Gets or sets the ReconRef attribute.</summary>
    ''' <value>String</value>
    Public Property sReconRef() As String Implements IMTATRN.sReconRef
        Get
            sReconRef = TrnBuffer.sReconRef
        End Get
        Set(ByVal value As String)
            TrnBuffer.sReconRef = value
        End Set
    End Property
    ''' <summary>Gets or sets the Seq attribute.</summary>
    ''' <value>Short</value>
    Public Property iSeq() As Short Implements IMTATRN.iSeq
        Get
            ' Short, so sequence values must lie between -32768 and 32767.
            iSeq = TrnBuffer.iSeq
        End Get
        Set(ByVal value As Short)
            TrnBuffer.iSeq = value
        End Set
    End Property
    ''' <summary>Gets or sets the NoPmtAlloc attribute.</summary>
    ''' <value>String</value>
    Public Property sNoPmtAlloc() As String Implements IMTATRN.sNoPmtAlloc
        Get
            sNoPmtAlloc = TrnBuffer.sNoPmtAlloc
        End Get
        Set(ByVal value As String)
            TrnBuffer.sNoPmtAlloc = value
        End Set
    End Property
    ''' <summary>Gets or sets the MajVer attribute.</summary>
    ''' <value>Short</value>
    Public Property iMajVer() As Short Implements IMTATRN.iMajVer
        Get
            ' iMajVer maps to MajorVersion, while iMinVer keeps its own name. Both are Short.
            iMajVer = TrnBuffer.MajorVersion
        End Get
        Set(ByVal value As Short)
            TrnBuffer.MajorVersion = value
        End Set
    End Property
    ''' <summary>Gets or sets the MinVer attribute.</summary>
    ''' <value>Short</value>
    Public Property iMinVer() As Short Implements IMTATRN.iMinVer
        Get
            iMinVer = TrnBuffer.iMinVer
        End Get
        Set(ByVal value As Short)
            TrnBuffer.iMinVer = value
        End Set
    End Property
    ''' <summary>Gets or sets the ProdVer attribute.</summary>
    ''' <value>String</value>
    Public Property sProdVer() As String Implements IMTATRN.sProdVer
        Get
            sProdVer = TrnBuffer.sProdVer
        End Get
        Set(ByVal value As String)
            TrnBuffer.sProdVer = value
        End Set
    End Property
    ''' <summary>Gets or sets the TagCode attribute.</summary>
    ''' <value>String</value>
    Public Property sTagCode() As String Implements IMTATRN.sTagCode
        Get
            sTagCode = TrnBuffer.sTagCode
        End Get
        Set(ByVal value As String)
            TrnBuffer.sTagCode = value
        End Set
    End Property
    ''' <summary>Gets or sets the Unused attribute.</summary>
    ''' <value>String</value>
    Public Property sUnused() As String Implements IMTATRN.sUnused
        Get
            sUnused = TrnBuffer.sUnused
        End Get
        Set(ByVal value As String)
            TrnBuffer.sUnused = value
        End Set
    End Property
    ''' <summary>Gets or sets the LstODueIntChg attribute.</summary>
    ''' <value>Integer</value>
    Public Property dLstODueIntChg() As Integer Implements IMTATRN.dLstODueIntChg
        Get
            ' dLstODueIntChg maps to LastOverdueInterestChange. It is an Integer passed through
            ' unconverted.
            dLstODueIntChg = TrnBuffer.LastOverdueInterestChange
        End Get
        Set(ByVal value As Integer)
            TrnBuffer.LastOverdueInterestChange = value
        End Set
    End Property


    ''' <summary>Call this method to validate the length of the string value which holds the structure for this record.
    ''' </summary>
    ''' <remarks>If the lengths of both are not the same, you may need to change DRANOVAN to include or exclude fields
    ''' to make the two agree.</remarks>
    ''' <returns>Boolean</returns>
    Public Function RecordLengthIsValid() As Boolean Implements IMTATRN.RecordLengthIsValid
        ' Returns True only when the transaction record's field layout ends exactly at the table's
        ' declared length. For example, 256 declared against fields ending at 250 gives False.
        RecordLengthIsValid = p_StructureObject.Length = TrnBuffer.GetPosition()
    End Function
    ''' <summary>Call this method to get the most recent error number returned by any method/function of this class.</summary>
    ''' <returns>Integer</returns>
    Public Function GetLastError() As Integer Implements IMTATRN.GetLastError
        ' Find, Insert, Update, ReIndex and Zap return only a Boolean. Read the numeric reason
        ' here straight after a False, before another call replaces it.
        GetLastError = p_StructureObject.GetLastError
    End Function
    ''' <summary>Call this method to create an object and structure which has the same data as this object. The cloned instance
    ''' will need to be destroyed individually.</summary>
    ''' <remarks>This method should not be used unless you intend to destroy the object when you are done with it.</remarks>
    ''' <returns>DalleNex.IMTATRN</returns>
    Public Function Clone() As IMTATRN Implements IMTATRN.Clone
        ' The clone gets a newly constructed TransactionTable2 that this method never opens.
        Dim myClone As New MTATRN()
        ' Copies the whole record as one string value rather than property by property.
        myClone.TrnBuffer._recordBuffer2.CopyFrom(TrnBuffer._recordBuffer2)
        Clone = myClone
    End Function
    ''' <summary>Call this method retrieve the records crc value.</summary>
    ''' <returns>Integer</returns>
    Public Function CRC() As Integer Implements IMTATRN.CRC
        CRC = TrnBuffer.RecordLength()
    End Function

    ''' <summary>Call this method to retrieve the table name.</summary>
    ''' <returns>String</returns>
    Public ReadOnly Property TableName() As String Implements IMTATRN.TableName
        Get
            TableName = p_StructureObject.TableName
        End Get
    End Property
    ''' <summary>Call this method to retrieve number of records in the file.</summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Count() As Integer Implements IMTATRN.Count
        Get
            Count = p_StructureObject.Count
        End Get
    End Property
    ''' <summary>Call this method to retrieve the Length of the data structure.</summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Length() As Integer Implements IMTATRN.Length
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
    Public Function ReIndex() As Boolean Implements IMTATRN.ReIndex
        ReIndex = p_StructureObject.ReIndex
    End Function
    ''' <summary>Call this method to open the file.</summary>
    ''' <param name="DataPath">String: Must be the path to the directory containing the data files.</param>
    ''' <returns>Boolean</returns>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTATRN.Open
        ' Opens through OpenTable, passing all four arguments unchanged, with eTrxNone as the
        ' default transaction.
        Open = p_StructureObject.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' <summary>Call this method to close the table before getting a new connection.</summary>
    ''' <remarks>All tables are automatically closed when the object is destroyed.</remarks>
    ''' <returns>Boolean</returns>
    Public Function Close() As Boolean Implements IMTATRN.Close
        Close = p_StructureObject.Close
    End Function
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTATRN.SearchByKey0
        ' SearchByKey0 and SearchByCode call the same setter. Neither reassigns TrnBuffer, so the
        ' properties show the previous record until a Find runs.
        p_StructureObject.SetCodeKey(sCode)
    End Sub
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTATRN.SearchByCode
        p_StructureObject.SetCodeKey(sCode)
    End Sub
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub PopulateKey0() Implements IMTATRN.PopulateKey0
        ' Takes no key values and leaves TrnBuffer untouched.
        p_StructureObject.SeekByCode()
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub SearchByKey1(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTATRN.SearchByKey1
        ' Arguments go in the order code, nominal account, department, batch date, batch. Both
        ' key1 names call this setter.
        p_StructureObject.SetNominalKey(sCode, lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub SearchByCodeNLAcctNLDeptBatchDateBatch(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTATRN.SearchByCodeNLAcctNLDeptBatchDateBatch
        p_StructureObject.SetNominalKey(sCode, lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub PopulateKey1() Implements IMTATRN.PopulateKey1
        p_StructureObject.SeekByNominal()
    End Sub
    '''<summary>Call this method to populate the property values for key2.</summary>
    Public Sub SearchByKey2(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTATRN.SearchByKey2
        ' Key2 uses the key1 segments without the code, in the same order.
        p_StructureObject.SetBatchAccountKey(lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key2.</summary>
    Public Sub SearchByNLAcctNLDeptBatchDateBatch(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer) Implements IMTATRN.SearchByNLAcctNLDeptBatchDateBatch
        p_StructureObject.SetBatchAccountKey(lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key2.</summary>
    Public Sub PopulateKey2() Implements IMTATRN.PopulateKey2
        p_StructureObject.SeekByBatchAccount()
    End Sub
    '''<summary>Call this method to populate the property values for key3.</summary>
    Public Sub SearchByKey3(ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTATRN.SearchByKey3
        ' Key3 is batch then line number. Key4 below is the batch alone.
        p_StructureObject.SetBatchLineKey(lBatch, iLinum)
    End Sub
    '''<summary>Call this method to populate the property values for key3.</summary>
    Public Sub SearchByBatchLinum(ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTATRN.SearchByBatchLinum
        p_StructureObject.SetBatchLineKey(lBatch, iLinum)
    End Sub
    '''<summary>Call this method to populate the property values for key3.</summary>
    Public Sub PopulateKey3() Implements IMTATRN.PopulateKey3
        p_StructureObject.SeekByBatchLine()
    End Sub
    '''<summary>Call this method to populate the property values for key4.</summary>
    Public Sub SearchByKey4(ByVal lBatch As Integer) Implements IMTATRN.SearchByKey4
        p_StructureObject.SetBatchKey(lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key4.</summary>
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTATRN.SearchByBatch
        p_StructureObject.SetBatchKey(lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key4.</summary>
    Public Sub PopulateKey4() Implements IMTATRN.PopulateKey4
        p_StructureObject.SeekByBatch()
    End Sub
    '''<summary>Call this method to populate the property values for key5.</summary>
    Public Sub SearchByKey5(ByVal sReconRef As String) Implements IMTATRN.SearchByKey5
        p_StructureObject.SetReconRefKey(sReconRef)
    End Sub
    '''<summary>Call this method to populate the property values for key5.</summary>
    Public Sub SearchByReconRef(ByVal sReconRef As String) Implements IMTATRN.SearchByReconRef
        p_StructureObject.SetReconRefKey(sReconRef)
    End Sub
    '''<summary>Call this method to populate the property values for key5.</summary>
    Public Sub PopulateKey5() Implements IMTATRN.PopulateKey5
        p_StructureObject.SeekByReconRef()
    End Sub
    '''<summary>Call this method to populate the property values for key6.</summary>
    Public Sub SearchByKey6(ByVal sReconciled As String, ByVal sReconRef As String) Implements IMTATRN.SearchByKey6
        ' Arguments go in the order reconciled flag, then reconciliation reference. Both key6
        ' names call this setter.
        p_StructureObject.SetReconKey(sReconciled, sReconRef)
    End Sub
    '''<summary>Call this method to populate the property values for key6.</summary>
    Public Sub SearchByReconciledReconRef(ByVal sReconciled As String, ByVal sReconRef As String) Implements IMTATRN.SearchByReconciledReconRef
        p_StructureObject.SetReconKey(sReconciled, sReconRef)
    End Sub
    '''<summary>Call this method to populate the property values for key6.</summary>
    Public Sub PopulateKey6() Implements IMTATRN.PopulateKey6
        p_StructureObject.SeekByRecon()
    End Sub
    '''<summary>Call this method to populate the property values for key7.</summary>
    Public Sub SearchByKey7(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer) Implements IMTATRN.SearchByKey7
        ' Arguments go in the order completed flag, code, nominal account, batch date. Both key7
        ' names call this setter.
        p_StructureObject.SetCompletedKey(sCompleted, sCode, lNLAcct, dBatchDate)
    End Sub
    '''<summary>Call this method to populate the property values for key7.</summary>
    Public Sub SearchByCompletedCodeNLAcctBatchDate(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer) Implements IMTATRN.SearchByCompletedCodeNLAcctBatchDate
        p_StructureObject.SetCompletedKey(sCompleted, sCode, lNLAcct, dBatchDate)
    End Sub
    '''<summary>Call this method to populate the property values for key7.</summary>
    Public Sub PopulateKey7() Implements IMTATRN.PopulateKey7
        p_StructureObject.SeekByCompleted()
    End Sub

    ''' <summary>
    ''' LockType defaults to btrLock.None. Update needs a record fetched with a lock, per its own
    ''' remarks.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindLessOrEqual
        ' The result is stored first, and TrnBuffer is reassigned even when the find fails. Test
        ' the Boolean before reading properties. Every Find method below works the same way.
        FindLessOrEqual = p_StructureObject.FindLessOrEqual(LockType)
        TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindLessThan
        FindLessThan = p_StructureObject.FindLessThan(LockType)
        TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindLast
        FindLast = p_StructureObject.FindLast(LockType)
        TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindPrevious
        FindPrevious = p_StructureObject.FindPrevious(LockType)
        TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindExact
        FindExact = p_StructureObject.FindExact(LockType)
        TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindNext
        FindNext = p_StructureObject.FindNext(LockType)
        TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindFirst
        FindFirst = p_StructureObject.FindFirst(LockType)
        TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATRN.FindNearest
        FindNearest = p_StructureObject.FindNearest(LockType)
        TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
    End Function
    ''' <summary> This method will update a record which was retrieved with a lock
    ''' after changing some or all of the field(s) in the record. </summary>
    ''' <remarks> Call the retrieval method "WithLock", change one or more fields, then call this method to commit the 
    ''' changes to the database. You will get an error if you retrieved a record without locking it, and then
    ''' tried to update it. </remarks>
    ''' <returns> True on success; False otherwise </returns>
    Public Function Update() As Boolean Implements IMTATRN.Update
        ' Takes no record and does not reassign TrnBuffer. It acts on the table's current record,
        ' which TrnBuffer was last read from.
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
    Public Function Insert() As Boolean Implements IMTATRN.Insert
        ' Insert runs InsertFromSimilarTable on this instance, so this wrapper's own field values
        ' are what gets written.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTATRN) As Boolean Implements IMTATRN.InsertFromSimilarTable
        ' Binds the source buffer's Clone as the table's record before the insert, so what is
        ' written is Table's state at this moment.
        p_StructureObject.BindRecord(Table.TrnBuffer.Clone)
        InsertFromSimilarTable = p_StructureObject.Insert()
        ' Re-points TrnBuffer at the record the table now holds, so later property edits and
        ' Update act on that record.
        TrnBuffer = CType(p_StructureObject.CurrentRecord, TransactionRecord)
    End Function
    ''' <summary> This method will empty the table of all the records. </summary>
    Public Function Zap() As Boolean Implements IMTATRN.Zap
        ' Leaves TrnBuffer as it was, so the properties still return the last loaded values after
        ' the table is emptied.
        Zap = p_StructureObject.Zap
    End Function

End Class
