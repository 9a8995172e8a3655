' Table wrapper over the part file that owns one PartRecord, whose buffer is also the table's
' RecordBuffer. It builds keys for three indexes: a code alone, a code plus a 16-bit part number,
' and a part string. Each key writer first selects the index and key length with SetIndex and then
' writes its fields into KeyBuffer. Each also has a Set alias and a WriteCurrent form that takes
' the values from the current record. The opening constructors and OpenTransactional fill the
' index-0 key from the current record's code.
Option Strict Off
Option Explicit On
Friend NotInheritable Class PartTable
    Inherits TableBase


    ''' <summary>
    ''' Current record, sharing its buffer with RecordBuffer. It is replaced by Initialise and
    ''' SetRecord.
    ''' </summary>
    Private mRec1 As PartRecord

    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119837)
        ' This form never opens the file.
        Initialise(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal DataPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119837)
        Initialise(DataPath, DalleNex.btrOpen.Normal)
        OpenTable()
        ' Fills the index-0 key from the new record that Initialise has just created.
        WriteCurrentCode()
    End Sub

    Public Sub New(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119837)
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentCode()
    End Sub

    ''' <summary>
    ''' TableFileName must not be Nothing. An empty string keeps the default file name, while any other
    ''' value becomes the file name, though TableName still returns the default.
    ''' </summary>
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287119837)
        End If
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentCode()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287119837)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith("~") Then Me.Zap()

        ' CreateFile runs before the target constructor, which opens this same name straight away.
        Me.CreateFile(ResourceStrings.Lookup(1287119789))
        ' The target table receives the rebuild name as its TableFileName, so a non-empty name makes it
        ' open that file in this table's folder and mode.
        ReIndex = Me.CompactInto(Me, New PartTable(GetFolderPath(), ResourceStrings.Lookup(1287119789), _openMode), ResourceStrings.Lookup(1287119789))


    End Function

    Private Sub Initialise(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287119803)
        mRec1 = New PartRecord
        RecordBuffer = mRec1._recordBuffer2
        ' 20 bytes covers indexes 0 and 2, while index 1 writes 22 bytes.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 20)
        SetFolderPath(DataPath)
        _openMode = OpenMode
    End Sub

    Friend Function OpenTransactional(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal trxID As DalleNex.TransactionIds) As Boolean
        ' Only this path forces a trailing backslash on the folder; DataPath must not be
        ' Nothing.
        If Not DataPath.EndsWith("\") Then DataPath = DataPath & "\"
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287119837)
        End If
        ' Initialise runs after _fileName is chosen, and it replaces any record that was set
        ' through SetRecord.
        Initialise(DataPath, OpenMode)
        OpenTransactional = Me.OpenWithModeAndTransaction(OpenMode, trxID)
        ' The key is filled even if the open above failed.
        Me.WriteCurrentCode()
    End Function

    '================================================================================================
    'Implement Search facilities supported by this Table Object
    '================================================================================================

    Public Sub WriteCode(ByVal sCode As String)
        ' Index 0 is the 20-byte code written at offset 0.
        Me.SetIndex(0, 20)
        KeyBuffer.WriteStringRaw(sCode, 0, 20)
    End Sub
    Public Sub SetCode(ByVal sCode As String)
        Me.WriteCode(sCode)
    End Sub

    Public Sub WriteCurrentCode()
        Me.WriteCode(CurrentRecord().sCode)
    End Sub

    Public Sub WriteCodeAndPart(ByVal sCode As String, ByVal iPart As Short)
        ' The key length of 22 is the 20-byte code at 0–19 plus the 2-byte Int16 part number at
        ' 20–21. For example, part 3 puts the value 3 in bytes 20–21 after the code.
        Me.SetIndex(1, 22)
        KeyBuffer.WriteStringRaw(sCode, 0, 20)
        KeyBuffer.WriteInt16(iPart, 20)
    End Sub
    Public Sub SetCodeAndPart(ByVal sCode As String, ByVal iPart As Short)
        Me.WriteCodeAndPart(sCode, iPart)
    End Sub

    Public Sub WriteCurrentCodeAndPart()
        ' Both values are read from the current record, so the key matches whatever that record's
        ' buffer holds at this moment.
        Me.WriteCodeAndPart(CurrentRecord().sCode, CurrentRecord().iPart)
    End Sub

    Public Sub WritePart(ByVal sPart As String)
        ' Index 2 also uses a 20-byte key at offset 0, but it is filled from the part string
        ' rather than the code.
        Me.SetIndex(2, 20)
        KeyBuffer.WriteStringRaw(sPart, 0, 20)
    End Sub
    Public Sub SetPart(ByVal sPart As String)
        Me.WritePart(sPart)
    End Sub

    Public Sub WriteCurrentPart()
        Me.WritePart(CurrentRecord().sPart)
    End Sub


    '================================================================================================
    ' Manage Table Object's access to a Record Object
    '================================================================================================

    Public Function CurrentRecord() As DalleNex.IMTAPARTRecord
        CurrentRecord = mRec1
    End Function

    Public Sub SetRecord(ByVal rda As DalleNex.IMTAPARTRecord)
        ' With Option Strict Off, an argument that is not a PartRecord throws InvalidCastException
        ' here at run time.
        mRec1 = rda
        RecordBuffer = mRec1._recordBuffer2
    End Sub
End Class
