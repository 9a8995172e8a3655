''' <summary>
''' Gives keyed access to the salesperson totals file, with the table's single
''' SalesPersonTotalsRecord buffer serving as the base class's RecordBuffer. Opening through a path
''' constructor or OpenForTransaction rebuilds buffers, opens the file and keys on the current
''' salesperson code. Five indexes are prepared: the code, then one index for each of the four
''' totals, so rows can be ordered by year-to-date or lifetime sales and margin.
''' </summary>
Friend NotInheritable Class SalesPersonTotalsTable
    Inherits TableBase

    Private _record As SalesPersonTotalsRecord

#Region " Constructors "

    ''' <summary>
    ''' Prepares buffers but opens nothing and sets no key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287124518)
        InitialiseBuffers(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        _fileName = ResourceStrings.Lookup(1287124518)
        InitialiseBuffers(path, btrOpen.Normal)
        OpenTable()
        FindCurrentSlsPCode()
    End Sub

    Public Sub New(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287124518)
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentSlsPCode()
    End Sub

    Public Sub New(ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen)
        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287124518)
        End If
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentSlsPCode()
    End Sub

#End Region

#Region " Public Overrides "

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287124518)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only when the file name starts with a fixed prefix. The target file is created
    ''' before the second table is constructed, since that constructor opens it immediately; the
    ''' result is whatever CompactInto returns.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287124535))
        ReIndex = CompactInto(Me, New SalesPersonTotalsTable(GetFolderPath(), ResourceStrings.Lookup(1287124535), _openMode), ResourceStrings.Lookup(1287124535))
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Each call starts from a fresh record and rebinds RecordBuffer to it. The key buffer starts
    ''' at 3 bytes, the size of the code key.
    ''' </summary>
    Private Sub InitialiseBuffers(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124482)
        _record = New SalesPersonTotalsRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 3)
        SetFolderPath(path)
        _openMode = btrOpenMode
    End Sub

#End Region

#Region " Public Overloads "

    ''' <summary>
    ''' Appends the path delimiter when missing, which the constructors do not do, and uses the
    ''' default file name for an empty tableFileName. The open result is returned, and the key is
    ''' set afterwards even on failure.
    ''' </summary>
    Friend Function OpenForTransaction( _
            ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen, ByVal eTrxIDs As TransactionIds) As Boolean

        ' Append file delimiter to path if omitted.
        If (Not path.EndsWith(ResourceStrings.Lookup(1287122108))) Then
            path = path & ResourceStrings.Lookup(1287122108)
        End If

        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287124518)
        End If

        InitialiseBuffers(path, btrOpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(btrOpenMode, eTrxIDs)
        FindCurrentSlsPCode()
    End Function

#End Region

#Region " Primary Key Collection Methods "

    ''' <summary>
    ''' Index 0 is the 3-character code, matching record bytes 0–2.
    ''' </summary>
    Public Sub SetSlsPCodeKey(ByVal p1 As String)
        SetIndex(0, 3)
        KeyBuffer.WriteStringRaw(p1, 0, 3)
    End Sub

    Public Sub FindBySlsPCode(ByVal p1 As String)
        SetSlsPCodeKey(p1)
    End Sub

    Public Sub FindCurrentSlsPCode()
        SetSlsPCodeKey(CurrentRecord.sSlsPCode)
    End Sub

    ''' <summary>
    ''' Indexes 1 to 4 each take one decimal as an 8-byte key written at offset 0, the same width
    ''' each total has in the record.
    ''' </summary>
    Public Sub SetYtdSalesKey(ByVal p1 As Decimal)
        SetIndex(1, 8)
        KeyBuffer.WriteDecimal(p1, 0)
    End Sub

    Public Sub FindByYtdSales(ByVal p1 As Decimal)
        SetYtdSalesKey(p1)
    End Sub

    ''' <summary>
    ''' Builds the key from the current record's total, for example a record with year-to-date sales
    ''' of 1500 keys index 1 on 1500.
    ''' </summary>
    Public Sub FindCurrentYtdSales()
        SetYtdSalesKey(CurrentRecord.cYTDSales)
    End Sub

    Public Sub SetYtdMarginKey(ByVal p1 As Decimal)
        SetIndex(2, 8)
        KeyBuffer.WriteDecimal(p1, 0)
    End Sub

    Public Sub FindByYtdMargin(ByVal p1 As Decimal)
        SetYtdMarginKey(p1)
    End Sub

    Public Sub FindCurrentYtdMargin()
        SetYtdMarginKey(CurrentRecord.cYTDMargin)
    End Sub

    Public Sub SetLifetimeSalesKey(ByVal p1 As Decimal)
        SetIndex(3, 8)
        KeyBuffer.WriteDecimal(p1, 0)
    End Sub

    Public Sub FindByLifetimeSales(ByVal p1 As Decimal)
        SetLifetimeSalesKey(p1)
    End Sub

    Public Sub FindCurrentLifetimeSales()
        SetLifetimeSalesKey(CurrentRecord.cLifetimeSales)
    End Sub

    Public Sub SetLifetimeMarginKey(ByVal p1 As Decimal)
        SetIndex(4, 8)
        KeyBuffer.WriteDecimal(p1, 0)
    End Sub

    Public Sub FindByLifetimeMargin(ByVal p1 As Decimal)
        SetLifetimeMarginKey(p1)
    End Sub

    Public Sub FindCurrentLifetimeMargin()
        SetLifetimeMarginKey(CurrentRecord.cLifetimeMargin)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTASPTOPRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' The cast throws for any other IMTASPTOPRecord implementation; rebinding RecordBuffer points
    ''' base-class I/O at the new record.
    ''' </summary>
    Public Sub SetCurrentRecord(ByVal record As IMTASPTOPRecord)
        _record = DirectCast(record, SalesPersonTotalsRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
