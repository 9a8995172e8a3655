Friend NotInheritable Class CatalogTable
    Inherits TableBase
    ''' <summary>
    ''' This overload neither opens the table nor sets a key. The caller must do both.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _fileName = "TASCAT"

        'INITIALIZE ALL RECORDS.
        InitializeRecords(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    Public Sub New(ByVal path As String)
        MyBase.New()

        _fileName = "TASCAT"

        'INITIALIZE ALL RECORDS.
        InitializeRecords(path, DalleNex.btrOpen.Normal)

        'FILL IN KEY DEFINITIONS.
        OpenTable()

        'FETCH THE FILE OPENNING.
        WriteCatKey()
    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "TASCAT"
        End Get
    End Property

    'THE SUPPORTED RECORD CLASSES...
    Private _catRecord As CategoryRecord4

    Public Sub New(ByVal path As String, ByVal openMode As DalleNex.btrOpen)
        MyBase.New()

        _fileName = "TASCAT"

        'INITIALIZE ALL RECORDS.
        InitializeRecords(path, openMode)

        'FILL IN KEY DEFINITIONS.
        OpenTable()

        'FETCH THE FILE OPENNING.
        WriteCatKey()
    End Sub
    Public Sub New(ByVal path As String, ByVal fileName As String, ByVal openMode As DalleNex.btrOpen)
        MyBase.New()

        'THIS OVERLOADING IS REQUIRED FOR BACKWARD COMPATABILITY.
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = "TASCAT"
        End If

        'INITIALIZE ALL RECORDS.
        InitializeRecords(path, openMode)

        'FILL IN KEY DEFINITIONS.
        OpenTable()

        'FETCH THE FILE OPENNING.
        WriteCatKey()
    End Sub
    ''' <summary>
    ''' A file whose name starts with "TEST_" is zapped before compacting. tmp.dat is created before
    ''' the second CatalogTable is built, because that constructor opens its file at once.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'ZAP IF NECESSARY.
        If (_fileName.StartsWith("TEST_")) Then Zap()

        'DEFINE SECONDARY KEY FILE WORKAROUND.
        CreateFile("tmp.dat")

        'REINDEX.
        CompactInto(Me, New CatalogTable(GetFolderPath(), "tmp.dat", Me._openMode), "tmp.dat")

        ' 0 converts to False, so this always reports False.
        Return 0
    End Function
    Private Sub InitializeRecords(ByVal path As String, ByVal openMode As DalleNex.btrOpen)
        'SETUP LOCAL DEFINITIONS.
        _keyPrefix = "MM"
        _catRecord = New CategoryRecord4
        ' The table's record buffer is the record's own buffer, so a read fills _catRecord
        ' directly, with no copying step.
        RecordBuffer = _catRecord._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 10)

        'SET THE PATH FROM THE ORIGINAL CALL.
        SetFolderPath(path)

        'SET OPEN VARIABLE.
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Special coding override used for the 'offline' file.  It sets the path
    ''' and file name, sends the open-type and reset id, and resets the
    ''' category key.
    ''' </summary>
    ''' <param name="path">The path to the base of the new file.</param>
    ''' <param name="fileName">The name of the file (without extension i.e. no '.db' etc.).</param>
    ''' <param name="openMode">The file open-type to use on open.</param>
    ''' <param name="transactionId">The 'reset' id to use, which will (in most cases) override the [openMode].</param>
    ''' <returns>True when the file opened.</returns>
    ''' <remarks>This call 'replaces' whatever the current value for '.path' is with the paths
    ''' specified.</remarks>
    Friend Overloads Function OpenWithTransaction(ByVal path As String, ByVal fileName As String, ByVal openMode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        ' "Data\" is appended unless the path already ends with it. "C:\TAS\" becomes
        ' "C:\TAS\Data\", but "C:\TAS" becomes "C:\TASData\", so callers must pass a trailing
        ' separator.
        If (path.EndsWith("Data\") = False) Then path &= "Data\"
        ' An empty name falls back to "TASCAT". A name of Nothing throws here on .Length.
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = "TASCAT"
        End If

        'NOW, CALL THE BASE CLASSING OPEN PROCESS.
        InitializeRecords(path, openMode)

        'SEND THE RESET.
        OpenWithTransaction = OpenWithModeAndTransaction(openMode, transactionId)

        'NOW, RESET THE CATEGORY KEY.
        WriteCatKey()
    End Function

    '**********************************************************************************
    '   TRANSACTION CODE DOWN HERE FOR DISPLAY PURPOSES.
    '       -- Reset calls to clean up any artifacts in the respective records that
    '           are used to pass parameters to the calls BEFORE you pass your
    '           parameters.
    '       -- Unlike the callable DataObjects/Components these methods and properties
    '           DO NOT have a RecordPassed or parameterized record as an argument.
    '           Instead, they store data betweek successive calls within the object.
    '       -- A NOTE ABOUT IMPORTING DATA.  The import data method is the preferred
    '           manner of sending data to a defined DataObject.  It is more explicit
    '           and lends itself to troubleshooting with breakpoints, whereas the
    '           .Net object's code can be stepped in to.
    '**********************************************************************************

    '************************************
    '   0 - CATEGORY TABLE
    '************************************
    Public Overloads Sub WriteFirstKey(ByVal category As String)
        'SET TYPE OF READ.
        SetIndex(0, 10) 'SET NO. OF KEY FIELDS TO USE.

        'SETUP THE KEY VALUES.
        KeyBuffer.WriteStringRaw(category, 0, 10)    'THE CODE TO RETRIEVE.
    End Sub
    Public Overloads Sub WriteKey(ByVal category As String)
        'PASSTHROUGH.
        WriteFirstKey(category)
    End Sub
    Public Overloads Sub WriteCatKey()
        'RESET TRX TO THE CATAGORY KEY.
        WriteFirstKey(GetCatRecord().Category)
    End Sub

    '************************************
    '   1 - CATEGORY-SUBCAT TABLE
    '************************************
    Public Overloads Sub WriteKeyPair(ByVal category As String, ByVal subCategory As String)
        'SET TYPE OF READ.
        SetIndex(1, 20)  'SET NO. OF KEY FIELDS TO USE.

        'SETUP THE KEY VALUES.
        KeyBuffer.WriteStringRaw(category, 0, 10)    '--> THE CATEGORY
        ' Key 1 is 20 bytes: the category at 0-9 and the subcategory at 10-19.
        KeyBuffer.WriteStringRaw(subCategory, 10, 10)   '--> THE SUBCATEGORY
    End Sub
    Public Overloads Sub WriteKeyPairAlias(ByVal category As String, ByVal subCategory As String)
        'PASSTHROUGH.
        WriteKeyPair(category, subCategory)
    End Sub
    ''' <summary>
    ''' The parent goes in the first field and the record's own category in the second.
    ''' </summary>
    Public Overloads Sub WriteParentCatKey()
        'RESET TRX TO THE CATAGORY-SUBCAT KEY.
        WriteKeyPair(GetCatRecord().sParent, GetCatRecord().Category)
    End Sub

    '************************************
    '   RECORD DECS.
    '************************************
    Public Function GetCatRecord() As DalleNex.IMTACCATRecord
        ' Returns the live record, so changes to it reach the record buffer.
        Return _catRecord
    End Function

    '------------------------
    'SET THE RECORD PASSED.
    '------------------------
    Public Overloads Sub SetCatRecord(ByVal record As DalleNex.IMTACCATRecord)
        ' Throws InvalidCastException unless the record is a CategoryRecord4. RecordBuffer is
        ' rebound to the new record's buffer, so later reads and writes go through the record
        ' passed in.
        _catRecord = CType(record, CategoryRecord4)
        RecordBuffer = _catRecord._recordBuffer2
    End Sub
End Class
