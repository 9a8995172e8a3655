''' <summary>
''' The older names of TableBase members, which the record sets from the older copy of this
''' library still use. Each one reads or calls the member that TableBase now has in its place.
''' </summary>
Partial Friend MustInherit Class TableBase

    ''' <summary>
    ''' The file name, held in _fileName.
    ''' </summary>
    Protected Property sFileName() As String
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            _fileName = value
        End Set
    End Property

    ''' <summary>
    ''' The prefix of the key buffer name, held in _keyPrefix.
    ''' </summary>
    Protected Property FILE_NAME() As String
        Get
            Return _keyPrefix
        End Get
        Set(ByVal value As String)
            _keyPrefix = value
        End Set
    End Property

    ''' <summary>
    ''' The record buffer, held in RecordBuffer.
    ''' </summary>
    Protected Property bsRecordBase() As RecordBuffer
        Get
            Return RecordBuffer
        End Get
        Set(ByVal value As RecordBuffer)
            RecordBuffer = value
        End Set
    End Property

    ''' <summary>
    ''' The key buffer, held in KeyBuffer.
    ''' </summary>
    Protected Property m_recDataBuffer() As RecordBuffer
        Get
            Return KeyBuffer
        End Get
        Set(ByVal value As RecordBuffer)
            KeyBuffer = value
        End Set
    End Property

    ''' <summary>
    ''' The open mode, held in _openMode.
    ''' </summary>
    Protected Property geOpenMode() As btrOpen
        Get
            Return _openMode
        End Get
        Set(ByVal value As btrOpen)
            _openMode = value
        End Set
    End Property

    Protected Sub SetDBPath(ByVal value As String)
        SetFolderPath(value)
    End Sub

    Protected Function GetDBPath() As String
        Return GetFolderPath()
    End Function

    Protected Function DeleteIndex(ByVal index As String) As Boolean
        Return CreateFile(index)
    End Function

    Protected Function MoveRecords(ByVal ATable As TableBase, ByVal RTable As TableBase, ByVal filefix As String) As Boolean
        Return CompactInto(ATable, RTable, filefix)
    End Function

    Protected Sub SetKeyInfo(ByVal index As Int16, ByVal length As Long)
        SetIndex(index, length)
    End Sub

    Public Function OpenFile() As Boolean
        Return OpenTable()
    End Function

    Public Function OpenFile(ByVal octMode As btrOpen, ByVal eTrxId As TransactionIds) As Boolean
        Return OpenWithModeAndTransaction(octMode, eTrxId)
    End Function

End Class

''' <summary>
''' The older name of the record buffer of a record.
''' </summary>
Partial Friend MustInherit Class RecordBase

    Friend Property oBuf() As RecordBuffer
        Get
            Return _recordBuffer2
        End Get
        Set(ByVal value As RecordBuffer)
            _recordBuffer2 = value
        End Set
    End Property

End Class

''' <summary>
''' The older names of the RecordBuffer reads and writes that the record sets of this part use.
''' </summary>
Partial Friend NotInheritable Class RecordBuffer

    Friend Function GetInteger(ByVal offset As Integer) As Integer
        Return ReadInt32(offset)
    End Function

    Friend Function GetSingle(ByVal offset As Integer) As Single
        Return ReadSingle(offset)
    End Function

    Friend Function GetString(ByVal offset As Integer, ByVal size As Integer) As String
        Return ReadStringRaw(offset, size)
    End Function

    Friend Sub SetValue(ByVal value As Integer, ByVal offset As Integer)
        WriteInt32(value, offset)
    End Sub

    Friend Sub SetValue(ByVal value As Single, ByVal offset As Integer)
        WriteSingle(value, offset)
    End Sub

    Friend Sub SetString(ByVal value As String, ByVal offset As Integer, ByVal size As Integer)
        WriteStringRaw(value, offset, size)
    End Sub

End Class

''' <summary>
''' The older names of the BankTable members that MTABANK calls on its NativeTable.
''' </summary>
Partial Friend NotInheritable Class BankTable

    Friend Function GetBase() As IMTABANKRecord
        Return GetRecord()
    End Function

    Friend Sub SetBase(ByVal record As IMTABANKRecord)
        SetRecord(record)
    End Sub

    Friend Function Open(ByVal path As String, ByVal filename As String, ByVal eOpen As btrOpen, ByVal eTrxId As TransactionIds) As Boolean
        Return OpenTableFile(path, filename, eOpen, eTrxId)
    End Function

    Friend Sub SearchByKey0(ByVal id As Int16)
        SetKeyOne(id)
    End Sub

    Friend Sub PopulateKey0()
        SetKeyOneFromRecord()
    End Sub

    Friend Sub SearchByKey1(ByVal assignNum As Integer, ByVal dept As String)
        SetKeyTwo(assignNum, dept)
    End Sub

    Friend Sub PopulateKey1()
        SetKeyTwoFromRecord()
    End Sub

End Class

''' <summary>
''' The older names of the BankAccountRecord members that MTABANK calls on its BankRecord.
''' </summary>
Partial Friend NotInheritable Class BankAccountRecord

    Friend Function RecLen() As Integer
        Return GetPosition()
    End Function

    Friend Function CRC() As Integer
        Return GetRecordSize()
    End Function

End Class
