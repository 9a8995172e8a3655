' Wraps one NarrativeTable and exposes its current record, Datafile, as named properties, each
' mapped onto a NarrativeRecord accessor. Getters call the accessor with no argument and setters
' pass the new value to it, so each property is one read or one write on Datafile. Open, every
' Find and InsertFromSimilarTable reload Datafile from mData.GetRecord after the table call. A
' single key is staged with SearchByKey0, SearchByName or PopulateKey0 before a Find. Unlike
' MTWTRAD, this class implements no interface, and Clone returns the concrete type.
Option Strict Off
Option Explicit On

Public Class MTXCENT

    ''' <summary>
    ''' Table object created in the constructor; it handles opening, key staging, navigation and
    ''' writes.
    ''' </summary>
    Private mData As NarrativeTable

    ''' <summary>
    ''' Current record. The properties call its accessors, and Open, every Find and the insert
    ''' reassign it from mData.GetRecord.
    ''' </summary>
    Friend Datafile As NarrativeRecord

    'This is the backing store of the object properties
    ' Public Properties


    ''' <summary>Name</summary>
    Public Property sName() As String
        Get
            ' sName reads the record's Narrative accessor; the setter passes the value to the same
            ' accessor.
            sName = Datafile.Narrative()
        End Get
        Set(ByVal Value As String)
            Datafile.Narrative(Value)
        End Set
    End Property


    ''' <summary>Address Line</summary>
    Default Public Property sAddr(ByVal x As Integer) As String
        Get
            ' As the default property, obj(2) reads the same as obj.sAddr(2). x goes to
            ' NarrativeAt unchanged, and no range check happens here.
            sAddr = Datafile.NarrativeAt(x)
        End Get
        Set(ByVal Value As String)
            ' The setter passes both the index and the new value to NarrativeAt.
            Datafile.NarrativeAt(x, Value)
        End Set
    End Property


    ''' <summary>Postcode</summary>
    Public Property sPostcode() As String
        Get
            ' The postcode is stored through the ShortCode accessor.
            sPostcode = Datafile.ShortCode()
        End Get
        Set(ByVal Value As String)
            Datafile.ShortCode(Value)
        End Set
    End Property


    ''' <summary>Country</summary>
    Public Property sCountry() As String
        Get
            ' The country is stored through the Name accessor, not through sName's Narrative.
            sCountry = Datafile.Name()
        End Get
        Set(ByVal Value As String)
            Datafile.Name(Value)
        End Set
    End Property


    ''' <summary>Telephone No</summary>
    Public Property sTelNo() As String
        Get
            ' The telephone number uses Reference, and the fax below uses SecondaryReference.
            sTelNo = Datafile.Reference()
        End Get
        Set(ByVal Value As String)
            Datafile.Reference(Value)
        End Set
    End Property


    ''' <summary>Fax No</summary>
    Public Property sFax() As String
        Get
            sFax = Datafile.SecondaryReference()
        End Get
        Set(ByVal Value As String)
            Datafile.SecondaryReference(Value)
        End Set
    End Property


    ''' <summary>Email</summary>
    Public Property sEmail() As String
        Get
            ' Email and WWW are stored through Address1 and Address2, which are separate from the
            ' indexed sAddr lines.
            sEmail = Datafile.Address1()
        End Get
        Set(ByVal Value As String)
            Datafile.Address1(Value)
        End Set
    End Property


    ''' <summary>WWW</summary>
    Public Property sWWW() As String
        Get
            sWWW = Datafile.Address2()
        End Get
        Set(ByVal Value As String)
            Datafile.Address2(Value)
        End Set
    End Property


    ''' <summary>Variable Layout</summary>
    Public Property sVariableLayout1() As String
        Get
            sVariableLayout1 = Datafile.Notes()
        End Get
        Set(ByVal Value As String)
            Datafile.Notes(Value)
        End Set
    End Property


    ''' <summary>Payroll Run Date</summary>
    Public Property dPayrollRunDate() As Integer
        Get
            ' The payroll run date is an Integer stored through the Sequence accessor.
            dPayrollRunDate = Datafile.Sequence()
        End Get
        Set(ByVal Value As Integer)
            Datafile.Sequence(Value)
        End Set
    End Property


    ''' <summary>Variable Layout</summary>
    Public Property sVariableLayout2() As String
        Get
            sVariableLayout2 = Datafile.Comments()
        End Get
        Set(ByVal Value As String)
            Datafile.Comments(Value)
        End Set
    End Property


    ''' <summary>FC/PA-Draft GUID</summary>
    Public Property sPayrollCompanyGUID() As String
        Get
            ' The GUID is held as a string through ExtraText.
            sPayrollCompanyGUID = Datafile.ExtraText()
        End Get
        Set(ByVal Value As String)
            Datafile.ExtraText(Value)
        End Set
    End Property


    ''' <summary>Variable Layout</summary>
    Public Property sVariableLayout3() As String
        Get
            sVariableLayout3 = Datafile.Remarks()
        End Get
        Set(ByVal Value As String)
            Datafile.Remarks(Value)
        End Set
    End Property


    ' Public methods
    Public Function RecordLengthIsValid() As Boolean
        ' The first = assigns and the second compares, so the result is True only when the table's
        ' Length equals Datafile.GetPosition().
        RecordLengthIsValid = mData.Length = Datafile.GetPosition()
    End Function

    Public Function GetLastError() As Integer
        ' Returns mData's last error number, which the Boolean results do not carry.
        GetLastError = mData.GetLastError
    End Function

    Public Function Clone() As MTXCENT
        Dim NewRecord As New MTXCENT
        ' Unlike MTWTRAD.Clone, this replaces the new instance's Datafile with the result of
        ' CopyRecord instead of copying into its existing record. The clone's own table is never
        ' opened.
        NewRecord.Datafile = Datafile.CopyRecord()
        Clone = NewRecord
    End Function

    Public Function CRC() As Integer
        ' Returns the record's buffer checksum, which Datafile.GetRecordLength computes.
        CRC = Datafile.GetRecordLength()
    End Function

    Public ReadOnly Property TableName() As String
        Get
            TableName = mData.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mData.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Length = mData.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean
        ReIndex = mData.ReIndex
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
        ' Passes the optional FileName, OpenMode and TrxID through to OpenFile and returns its
        ' result unchanged.
        Open = mData.OpenFile(DataPath, FileName, OpenMode, TrxID)
        ' Datafile is reloaded whether or not the open succeeded.
        Datafile = mData.GetRecord()
    End Function

    Public Function Close() As Boolean
        Close = mData.Close()
    End Function

    ' Index methods
    Public Sub SearchByKey0(ByVal sName As String)
        ' Only stages sName through WriteDescription; no record is fetched, so a Find has to
        ' follow.
        mData.WriteDescription(sName)
    End Sub

    Public Sub SearchByName(ByVal sName As String)
        ' Makes the same call as SearchByKey0.
        mData.WriteDescription(sName)
    End Sub

    Public Sub PopulateKey0()
        ' Builds the key from the current record instead of from an argument.
        mData.WriteDescriptionFromRecord()
    End Sub

    ' ************************************************************************
    ' Low level BTRV function calls
    ' ************************************************************************

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        ' Every Find runs the table call and then reloads Datafile, on failure as well as on
        ' success.
        FindLessOrEqual = mData.FindLessOrEqual(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessThan = mData.FindLessThan(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLast = mData.FindLast(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindPrevious = mData.FindPrevious(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindExact = mData.FindExact(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNext = mData.FindNext(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindFirst = mData.FindFirst(LockType)
        Datafile = mData.GetRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNearest = mData.FindNearest(LockType)
        Datafile = mData.GetRecord()
    End Function

    ' ************************************************************************
    ' BTRV III functions
    ' ************************************************************************

    Public Function Update() As Boolean
        ' Update passes no record and does not reload Datafile.
        Update = mData.Update
    End Function

    Public Function Insert() As Boolean
        ' Inserts this object's own record by routing it through InsertFromSimilarTable with Me.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTXCENT) As Boolean
        ' mData receives a copy made by CopyRecord, not the source's Datafile itself.
        mData.SetRecord(Table.Datafile.CopyRecord())
        InsertFromSimilarTable = mData.Insert
        ' The reload makes Datafile the record that mData now holds, even when the insert failed.
        Datafile = mData.GetRecord()
    End Function

    Public Function Zap() As Boolean
        ' Zap returns the table's result, and Datafile is not reloaded.
        Zap = mData.Zap()
    End Function

#Region " Initialise and other class code "

    ' Constructors when used in a .net dll
    Public Sub New()
        MyBase.New()
        Try
            ' The table and its record are created before any Open, so Clone can build an unopened
            ' instance to receive the copied record.
            mData = New NarrativeTable
            Datafile = mData.GetRecord()
        Catch ex As Exception
            Throw ex
        End Try


    End Sub

#End Region

End Class
