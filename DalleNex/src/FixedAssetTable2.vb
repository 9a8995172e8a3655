' Gives keyed access to the fixed asset file through five indexes, with one FixedAssetRecord as
' the current row whose buffer is also the table's RecordBuffer. Each Write* method passes its
' index number and key length to SetIndex and packs one field into the start of KeyBuffer. The
' *Value variants only forward, and the WriteCurrent* variants read the field from the current
' record. Constructors that open the file leave index 0, the unique id, selected and filled from
' the blank record.
Option Strict Off
Option Explicit On

Friend NotInheritable Class FixedAssetTable2
    Inherits TableBase

    Private _record As FixedAssetRecord 'structure to hold a record

    ''' <summary>
    ''' Only initialises state: no file is opened and no key is filled.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120226)

        Call initFile(String.Empty, DalleNex.btrOpen.Normal)

    End Sub

    Public Sub New(ByVal sFilename As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120226)

        Call initFile(sFilename, DalleNex.btrOpen.Normal)

        Call OpenTable()
        Call WriteCurrentUniqueId()
    End Sub

    Public Sub New(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120226)

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentUniqueId()
    End Sub

    ''' <summary>
    ''' An empty TableName falls back to the default name, while a Nothing TableName throws at
    ''' .Length.
    ''' </summary>
    Public Sub New(ByVal sFilename As String, ByVal TableName As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()

        If TableName.Length > 0 Then
            Me._fileName = TableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287120226)
        End If

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentUniqueId()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287120226)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only when the name starts with the looked-up prefix. Then a new file is created and
    ''' CompactInto copies into a second FixedAssetTable2 opened in this folder and mode, and
    ''' CompactInto's result is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean

        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Me.Zap()
        End If

        Call CreateFile(ResourceStrings.Lookup(1287120243))
        ReIndex = CompactInto(Me, New FixedAssetTable2(GetFolderPath(), ResourceStrings.Lookup(1287120243), Me._openMode), ResourceStrings.Lookup(1287120243))

    End Function

    Private Sub initFile(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287120206)
        _record = New FixedAssetRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' KeyBuffer starts at 4 bytes, the unique-id key length. Indexes 1 and 4 pass the larger
        ' lengths 12 and 32 to SetIndex.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 4)

        Call SetFolderPath(sFilename)

        Me._openMode = OpenMode
    End Sub

    Friend Function OpenForTransaction(ByVal sFilename As String, ByVal TableName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean

        ' The suffix is appended only when missing.
        If Not sFilename.EndsWith(ResourceStrings.Lookup(1287122108)) Then sFilename = sFilename & ResourceStrings.Lookup(1287122108)

        If TableName.Length > 0 Then
            Me._fileName = TableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287120226)
        End If

        Call initFile(sFilename, OpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(OpenMode, TrxID)
        ' Runs regardless of the open result.
        Call WriteCurrentUniqueId()

    End Function

    ''' <summary>
    ''' Index 0 holds the unique id as an Int32 in key bytes 0–3.
    ''' </summary>
    Public Sub WriteUniqueId(ByVal lUniqueID As Integer)

        Call SetIndex(0, 4)
        Call Me.KeyBuffer.WriteInt32(lUniqueID, 0)

    End Sub

    Public Sub WriteUniqueIdValue(ByVal lUniqueID As Integer)

        Call WriteUniqueId(lUniqueID)

    End Sub

    Public Sub WriteCurrentUniqueId()

        Call WriteUniqueId(Me.GetFixedAssetRecord().lUniqueID)

    End Sub

    ''' <summary>
    ''' Index 1 is the code alone, written as 12 characters that fill the whole key.
    ''' </summary>
    Public Sub WriteCode(ByVal sCode As String)

        Call SetIndex(1, 12)
        Call Me.KeyBuffer.WriteStringRaw(sCode, 0, 12)

    End Sub

    Public Sub WriteCodeValue(ByVal sCode As String)

        Call WriteCode(sCode)

    End Sub

    Public Sub WriteCurrentCode()

        Call WriteCode(Me.GetFixedAssetRecord().sCode)

    End Sub

    ''' <summary>
    ''' Index 2 is the asset category as a lone Int32.
    ''' </summary>
    Public Sub WriteAssetCategory(ByVal lAssetCategory As Integer)

        Call SetIndex(2, 4)
        Call Me.KeyBuffer.WriteInt32(lAssetCategory, 0)

    End Sub

    Public Sub WriteAssetCategoryValue(ByVal lAssetCategory As Integer)

        Call WriteAssetCategory(lAssetCategory)

    End Sub

    Public Sub WriteCurrentAssetCategory()

        Call WriteAssetCategory(Me.GetFixedAssetRecord().lAssetCategory)

    End Sub

    ''' <summary>
    ''' Index 3 keys on the next depreciation date, held as an Int32 and not as a date type.
    ''' </summary>
    Public Sub WriteNextDeprecDate(ByVal dDateNextDeprec As Integer)

        Call SetIndex(3, 4)
        Call Me.KeyBuffer.WriteInt32(dDateNextDeprec, 0)

    End Sub

    Public Sub WriteNextDeprecDateValue(ByVal dDateNextDeprec As Integer)

        Call WriteNextDeprecDate(dDateNextDeprec)

    End Sub

    Public Sub WriteCurrentNextDeprecDate()

        Call WriteNextDeprecDate(Me.GetFixedAssetRecord().dDateNextDeprec)

    End Sub

    ''' <summary>
    ''' Index 4 is the asset number as 32 characters, the longest key of the five.
    ''' </summary>
    Public Sub WriteAssetNumber(ByVal sAssetNumber As String)

        Call SetIndex(4, 32)
        Call Me.KeyBuffer.WriteStringRaw(sAssetNumber, 0, 32)

    End Sub

    Public Sub WriteAssetNumberValue(ByVal sAssetNumber As String)

        Call WriteAssetNumber(sAssetNumber)

    End Sub

    Public Sub WriteCurrentAssetNumber()

        Call WriteAssetNumber(Me.GetFixedAssetRecord().sAssetNumber)

    End Sub

    Public Function GetFixedAssetRecord() As DalleNex.IMTAFIXEDRecord
        GetFixedAssetRecord = _record
    End Function

    Public Sub SetFixedAssetRecord(ByVal Entity As DalleNex.IMTAFIXEDRecord)
        ' DirectCast throws for any other implementation. RecordBuffer follows the new record, but
        ' KeyBuffer keeps its earlier key.
        _record = DirectCast(Entity, FixedAssetRecord)
        Me.RecordBuffer = _record._recordBuffer2
    End Sub
End Class
