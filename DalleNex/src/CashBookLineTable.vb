' Gives callers one object for a file of HeaderRecord rows held through a BatchHeaderTable. The
' properties read and write the held record, and opening, searching, updating and inserting go to
' the table. Several property names pair with record accessors of a different name, such as
' dBatchDate with GetAccount and SetAccount, so the accessor, not the property name, decides which
' field is touched. Two searches are offered: one on a batch number through WriteKey and SaveKey,
' and one on two values through WriteKeys and SaveKeys. Each Find method moves the table and then
' re-fetches the held record, and Insert passes a Duplicate of the held record to the table first.
Imports System.Runtime.InteropServices
Imports System.IO
Imports DalleNex.PervasiveSQL

''' <summary>
''' Factory Class to manipulate Btrieve File (custom version)
''' </summary>
Public Class CashBookLineTable

#Region " Private Variables "
    ''' <summary>
    ''' Table object created in the constructor and never replaced, so every forwarded call, Close
    ''' included, acts on the same instance.
    ''' </summary>
    Private _pvsq As BatchHeaderTable
    ''' <summary>
    ''' Friend, so other code in the assembly can reach it. It is replaced after each Find call and
    ''' after an insert, so an earlier reference to it may no longer be the one the properties use.
    ''' </summary>
    Friend _cashLineRecord As HeaderRecord
#End Region

#Region " Public Methods -Initialisation- "
    ''' <summary>
    ''' Creates the table and takes its first record immediately, so properties can be set before
    ''' Open. A failure in either step is raised again below, so no instance is returned with a
    ''' missing table or record.
    ''' </summary>
    Sub New()
        Try
            ' Instantiate BatchHeader Btrieve file and Setup first record
            _pvsq = New BatchHeaderTable
            _cashLineRecord = _pvsq.GetRecord()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Maps to the record's GetId and SetId. The search methods that take a batch number send it to
    ''' the table's WriteKey and neither read nor set this property.
    ''' </summary>
    Public Property lBatchNum() As Integer
        Get
            lBatchNum = _cashLineRecord.GetId()
        End Get
        Set(ByVal Value As Integer)
            _cashLineRecord.SetId(Value)
        End Set
    End Property

    ''' <summary>
    ''' Short on both sides and stored through the record's GetLineNo and SetLineNo accessors.
    ''' </summary>
    Public Property iSequence() As Short
        Get
            iSequence = _cashLineRecord.GetLineNo()
        End Get
        Set(ByVal Value As Short)
            _cashLineRecord.SetLineNo(Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored through the record's GetCode and SetCode, so this property and the record's Code
    ''' value are one and the same.
    ''' </summary>
    Public Property XXXsTransactionRef() As String
        Get
            XXXsTransactionRef = _cashLineRecord.GetCode()
        End Get
        Set(ByVal Value As String)
            _cashLineRecord.SetCode(Value)
        End Set
    End Property

    ''' <summary>
    ''' Although its name starts like a date field, it reads and writes through GetAccount and
    ''' SetAccount. Code that wants the record's GetDate and SetDate accessors reaches them through
    ''' lBankAccountNum instead.
    ''' </summary>
    Public Property dBatchDate() As Integer
        Get
            dBatchDate = _cashLineRecord.GetAccount()
        End Get
        Set(ByVal Value As Integer)
            _cashLineRecord.SetAccount(Value)
        End Set
    End Property

    ''' <summary>
    ''' The Decimal is passed through GetAmount and SetAmount without any rounding or conversion in
    ''' this class.
    ''' </summary>
    Public Property cTransactionValue() As Decimal
        Get
            cTransactionValue = _cashLineRecord.GetAmount()
        End Get
        Set(ByVal Value As Decimal)
            _cashLineRecord.SetAmount(Value)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes through GetDate and SetDate, the counterpart of the pairing on dBatchDate.
    ''' </summary>
    Public Property lBankAccountNum() As Integer
        Get
            lBankAccountNum = _cashLineRecord.GetDate()
        End Get
        Set(ByVal Value As Integer)
            _cashLineRecord.SetDate(Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored through the record's GetDescription and SetDescription.
    ''' </summary>
    Public Property sBankRef() As String
        Get
            sBankRef = _cashLineRecord.GetDescription()
        End Get
        Set(ByVal Value As String)
            _cashLineRecord.SetDescription(Value)
        End Set
    End Property

    ''' <summary>
    ''' Still backed by the record's GetReference and SetReference, so writing it changes the record
    ''' like any other property.
    ''' </summary>
    Public Property sUnused() As String
        Get
            sUnused = _cashLineRecord.GetReference()
        End Get
        Set(ByVal Value As String)
            _cashLineRecord.SetReference(Value)
        End Set
    End Property


    ''' <summary>
    ''' True only when the table's Length equals the held record's GetPosition value. For instance,
    ''' a Length of 64 against a position of 64 gives True, and against 60 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        RecordLengthIsValid = _pvsq.Length = _cashLineRecord.GetPosition()
    End Function

    ''' <summary>
    ''' Returns the table's last error value as it stands, for a caller to read after any forwarded
    ''' call, since those return only a Boolean.
    ''' </summary>
    Public Function GetLastError() As Integer
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        GetLastError = _pvsq.GetLastError
    End Function

    ''' <summary>
    ''' The new instance builds its own table object, which is not opened here, so the clone needs
    ''' its own Open before any file work. Its record field is then set from Duplicate() on this
    ''' record rather than from the record its own table handed out.
    ''' </summary>
    Public Function Clone() As CashBookLineTable
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        Dim curTab As CashBookLineTable

        ' Create a new instance
        curTab = New CashBookLineTable

        ' Duplicate record content
        curTab._cashLineRecord = _cashLineRecord.Duplicate()

        Return curTab
    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which GetChecksum computes.
    ''' </summary>
    Public Function CRC() As Integer
        CRC = _cashLineRecord.GetChecksum()
    End Function

#Region " Overriding Methods to add "

    Public ReadOnly Property TableName() As String
        Get
            '*************************************************************************
            ' Version History:
            '
            ' Ver Date     Notes
            ' --- -------- ----------------------------------------------------------
            ' 1.0 20060615 Initial
            '*************************************************************************
            TableName = _pvsq.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count, Length and TableName are read from the table on each access, and nothing is cached in
    ''' this class.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            '*************************************************************************
            ' Version History:
            '
            ' Ver Date     Notes
            ' --- -------- ----------------------------------------------------------
            ' 1.0 20060615 Initial
            '*************************************************************************

            Count = _pvsq.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer
        Get
            '*************************************************************************
            ' Version History:
            '
            ' Ver Date     Notes
            ' --- -------- ----------------------------------------------------------
            ' 1.0 20060615 Initial
            '*************************************************************************

            Length = _pvsq.Length
        End Get
    End Property

    ''' <summary>
    ''' Forwarded to the table; the held record is not re-fetched afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        ReIndex = _pvsq.ReIndex()
    End Function

    ''' <summary>
    ''' Goes through the table's OpenTransaction and returns its result, with all four arguments
    ''' unchanged. The held record is not refreshed, so a Find call is still needed before the
    ''' fields show a row from the file.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        ' 2.0 20140118 Add first argument : the data server on which opens the
        '              file. Added for MTA version 1.13
        '*************************************************************************

        Open = _pvsq.OpenTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function

    ''' <summary>
    ''' Only the table is closed; the record field is not reassigned.
    ''' </summary>
    Public Function Close() As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        Close = _pvsq.Close()
    End Function


    ''' <summary>
    ''' Passes the batch number to the table's WriteKey and does nothing else; SearchByBatchNum
    ''' below does exactly the same, so the two names are interchangeable. The held record changes
    ''' only when a Find method runs afterwards.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lBatchNum As Integer)
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        _pvsq.WriteKey(lBatchNum)
    End Sub
    Public Sub SearchByBatchNum(ByVal lBatchNum As Integer)
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        _pvsq.WriteKey(lBatchNum)
    End Sub

    ''' <summary>
    ''' Calls the table's SaveKey with no argument; the held record field stays as it is.
    ''' </summary>
    Public Sub PopulateKey0()
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        _pvsq.SaveKey()
    End Sub

    ''' <summary>
    ''' Sends both values to WriteKeys in this order: bank account number, then sequence.
    ''' SearchByBankAccountNumSequence does the same. The values go to the table only and are not
    ''' copied into the lBankAccountNum or iSequence properties.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lBankAccountNum As Integer, ByVal iSequence As Short)
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        _pvsq.WriteKeys(lBankAccountNum, iSequence)
    End Sub
    Public Sub SearchByBankAccountNumSequence(ByVal lBankAccountNum As Integer, ByVal iSequence As Short)
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        _pvsq.WriteKeys(lBankAccountNum, iSequence)
    End Sub

    ''' <summary>
    ''' Calls the table's SaveKeys with no argument and leaves the held record field as it is.
    ''' </summary>
    Public Sub PopulateKey1()
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************
        _pvsq.SaveKeys()
    End Sub

    ''' <summary>
    ''' Each Find method moves the table first and then re-fetches the held record from GetRecord,
    ''' whether the move returned True or False. After a False result, the properties show whatever
    ''' record the table then reports.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        FindLessOrEqual = _pvsq.FindLessOrEqual(LockType)
        ' Without this line, the properties would keep reading through the reference taken before
        ' the move.
        _cashLineRecord = _pvsq.GetRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        FindLessThan = _pvsq.FindLessThan(LockType)
        _cashLineRecord = _pvsq.GetRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        FindLast = _pvsq.FindLast(LockType)
        _cashLineRecord = _pvsq.GetRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        FindPrevious = _pvsq.FindPrevious(LockType)
        _cashLineRecord = _pvsq.GetRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        FindExact = _pvsq.FindExact(LockType)
        _cashLineRecord = _pvsq.GetRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        FindNext = _pvsq.FindNext(LockType)
        _cashLineRecord = _pvsq.GetRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        FindFirst = _pvsq.FindFirst(LockType)
        _cashLineRecord = _pvsq.GetRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        FindNearest = _pvsq.FindNearest(LockType)
        _cashLineRecord = _pvsq.GetRecord()
    End Function

    ''' <summary>
    ''' Unlike Insert, this hands no record to the table, so the write uses the table's own current
    ''' record; the held record is not re-fetched.
    ''' </summary>
    Public Function Update() As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        '*************************************************************************

        Update = _pvsq.Update
    End Function

    ''' <summary>
    ''' Inserts this instance's own record by passing Me as the source to InsertFromSimilarTable.
    ''' </summary>
    Public Function Insert() As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        ' 1.1 20080225 Renamed the Add Method to the Insert Method 
        '*************************************************************************

        Insert = InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Table must not be Nothing, because its record is read first. The steps run in a fixed order:
    ''' the table receives Duplicate() of the source record, Insert runs, and the held record is
    ''' re-fetched, so this wrapper then reads what the table holds.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As CashBookLineTable) As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20060615 Initial
        ' 1.1 20080225 Renamed the AddFromSimilarTable Method to the 
        '              InsertFromSimilarTable method
        '*************************************************************************

        _pvsq.SetRecord(Table._cashLineRecord.Duplicate())
        InsertFromSimilarTable = _pvsq.Insert()
        ' Re-fetched even when Insert returned False.
        _cashLineRecord = _pvsq.GetRecord()
    End Function

    ''' <summary>
    ''' Forwarded as it stands; the held record field is not changed.
    ''' </summary>
    Public Function Zap() As Boolean
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20080225 Initial
        '*************************************************************************

        Zap = _pvsq.Zap()
    End Function

#End Region

End Class
