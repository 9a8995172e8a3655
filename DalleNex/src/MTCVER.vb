''' <summary>
''' Version table.
''' </summary> 

Public Class MTCVER
    
    ''' <summary>
    ''' Table object created in the constructor; every search, find and housekeeping call in this
    ''' class goes through it.
    ''' </summary>
    Private d_MTCVER As SegmentTable
    ''' <summary>
    ''' Current version record. Properties read and write its slots, and each Find and insert
    ''' reloads it from the table.
    ''' </summary>
    Friend VersionRecord As SegmentRecord
    
    Public Sub New()
        MyBase.New()
        
        Try
            d_MTCVER = New SegmentTable
            VersionRecord = d_MTCVER.GetRecord()

        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub

    ''' <summary>
    ''' sKey is stored in the CodeA slot and is the only search key this class offers.
    ''' </summary>
    Public Property sKey As String
        Get
            Return VersionRecord.GetCodeA()
        End Get
        Set(value As String)
            VersionRecord.SetCodeA(value)
        End Set
    End Property

    ''' <summary>
    ''' The version string sits in CodeB, independent of the numeric parts below; nothing here keeps
    ''' the two in step.
    ''' </summary>
    Public Property sVer As String
        Get
            Return VersionRecord.GetCodeB()
        End Get
        Set(value As String)
            VersionRecord.SetCodeB(value)
        End Set
    End Property

    ''' <summary>
    ''' Major and minor parts are separate Shorts in the ShortA and ShortB slots. For example, major
    ''' 3 and minor 12 are stored as two values, and sVer is not derived from them.
    ''' </summary>
    Public Property iMajorVer As Short
        Get
            Return VersionRecord.GetShortA()
        End Get
        Set(value As Short)
            VersionRecord.SetShortA(value)
        End Set
    End Property

    Public Property iMinorVer As Short
        Get
            Return VersionRecord.GetShortB()
        End Get
        Set(value As Short)
            VersionRecord.SetShortB(value)
        End Set
    End Property

    Public Property sProd As String
        Get
            Return VersionRecord.GetCodeC()
        End Get
        Set(value As String)
            VersionRecord.SetCodeC(value)
        End Set
    End Property

    ''' <summary>
    ''' Maps to the Detail slot; nothing else in this class reads or writes it.
    ''' </summary>
    Public Property sUnused As String
        Get
            Return VersionRecord.GetDetail()
        End Get
        Set(value As String)
            VersionRecord.SetDetail(value)
        End Set
    End Property

    ''' <summary>
    ''' True when the table's Length equals the record's position, e.g. 80 and 80; 80 against 76
    ''' gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean
        Return d_MTCVER.Length = VersionRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer
        Return d_MTCVER.GetLastError()
    End Function
    
    ''' <summary>
    ''' The copy gets VersionRecord.Copy() instead of the record its constructor fetched. Its table
    ''' object is new, and Open has not been called on it.
    ''' </summary>
    Public Function Clone() As MTCVER
        Dim MyRecordClone As New MTCVER
        
        MyRecordClone.VersionRecord = VersionRecord.Copy()
        
        Return MyRecordClone
    End Function
    
    ''' <summary>
    ''' Returns the length reported by GetLength; nothing is computed.
    ''' </summary>
    Public Function CRC() As Integer
        Return VersionRecord.GetLength()
    End Function
    
    Public ReadOnly Property TableName() As String
        Get
            Return d_MTCVER.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return d_MTCVER.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Return d_MTCVER.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean
        Return d_MTCVER.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                           Optional ByVal FileName As String = "", _
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                           Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean

        ' Assigning to the function name returns the result just as Return does. The arguments
        ' reach OpenWithTransaction unchanged.
        Open = d_MTCVER.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function
    
    Public Function Close() As Boolean
        Return d_MTCVER.Close()
    End Function
    
    ''' <summary>
    ''' Key 0 is sKey alone, and SearchByKey makes the identical SetCodeA call. The record itself is
    ''' untouched.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sKey As String)
    
        d_MTCVER.SetCodeA(sKey)
        
    End Sub
    
    Public Sub SearchByKey(ByVal sKey As String)
    
        d_MTCVER.SetCodeA(sKey)
        
    End Sub
    
    ''' <summary>
    ''' Takes no arguments, so the key written comes from the table object's own state.
    ''' </summary>
    Public Sub PopulateKey0()
        d_MTCVER.WriteCodeA()
    End Sub
    
    '       get the record that is <= search criteria
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        ' Each Find keeps the table's Boolean and then reloads VersionRecord even when it is
        ' False, so check the result before reading properties.
        FindLessOrEqual = d_MTCVER.FindLessOrEqual(LockType)
        
        VersionRecord = d_MTCVER.GetRecord()
        
    End Function
    
    '       get the record that is < search criteria
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindLessThan = d_MTCVER.FindLessThan(LockType)

        VersionRecord = d_MTCVER.GetRecord()

    End Function
    
    '       get the last record within the given index
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindLast = d_MTCVER.FindLast(LockType)
        
        VersionRecord = d_MTCVER.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, minus 1
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindPrevious = d_MTCVER.FindPrevious(LockType)
        
        VersionRecord = d_MTCVER.GetRecord()
        
    End Function
    
    '       get the record that is = search criteria
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindExact = d_MTCVER.FindExact(LockType)
        
        VersionRecord = d_MTCVER.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, plus 1
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindNext = d_MTCVER.FindNext(LockType)

        VersionRecord = d_MTCVER.GetRecord()

    End Function
    
    '       get the first record within the given index
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindFirst = d_MTCVER.FindFirst(LockType)
        
        VersionRecord = d_MTCVER.GetRecord()
        
    End Function
    
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindNearest = d_MTCVER.FindNearest(LockType)
        
        VersionRecord = d_MTCVER.GetRecord()
        
    End Function

    ''' <summary>
    ''' No record is passed; what Update writes is up to the table object.
    ''' </summary>
    Public Function Update() As Boolean
        Return d_MTCVER.Update()
    End Function

    Public Function Insert() As Boolean
        Return InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Hands a Copy() of the source record to the table, inserts it, and refreshes VersionRecord.
    ''' Insert passes Me as the source.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCVER) As Boolean

        d_MTCVER.SetRecord(Table.VersionRecord.Copy())

        InsertFromSimilarTable = d_MTCVER.Insert()

        VersionRecord = d_MTCVER.GetRecord()

    End Function

    ''' <summary>
    ''' Forwards to the table object; VersionRecord keeps its last values.
    ''' </summary>
    Public Function Zap() As Boolean
        Return d_MTCVER.Zap()
    End Function

End Class
