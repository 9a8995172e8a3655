' Base for fixed-layout tables reached through the native BtrieveNative.BTRCALLID call. All calls
' share PositionBlock (128 bytes of position state), ParamBlock (16 bytes whose last four are set
' on open), the RecordBuffer and KeyBuffer bound by the subclass, and _activeIndex. The expected
' order is: the subclass binds buffers, OpenPath opens the file and sets _isOpen, a key setter
' calls SetIndex and writes the key, then Find, Insert, Update or Delete runs from the current
' position, and Close ends the session. Most operations throw when the table is not open, store
' the native status in _lastError and turn it into a Boolean through ErrorHelper.CheckReturnCode.
' Subclass ReIndex methods rebuild a file with Zap, CreateFile and CompactInto.
Option Explicit On

Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Friend MustInherit Class TableBase
    Inherits ErrorHelper
    Implements ITASDataTable

    ''' <summary>
    ''' Points at the subclass's current record buffer; its pointer and length go to every
    ''' record-level native call.
    ''' </summary>
    Protected RecordBuffer As RecordBuffer
    Protected KeyBuffer As RecordBuffer
    ''' <summary>
    ''' Passed to every native call on this table, so it holds the open file's state between calls.
    ''' </summary>
    Protected PositionBlock() As Byte
    ''' <summary>
    ''' Bytes 12 to 15 are written by OpenPath, and bytes 12 and 13 again by Zap; the transaction id
    ''' in byte 14 stays for all later calls.
    ''' </summary>
    Protected ParamBlock() As Byte

    ''-------------------------------------------------------------------------------------------------
    '''	<summary>
    '''	Directory of table
    '''	</summary>
    '''-------------------------------------------------------------------------------------------------

    Private _folderPath As String = String.Empty  'dir of table

    ''-------------------------------------------------------------------------------------------------
    '''	<summary>
    '''	TRX Control
    '''	</summary>
    '''-------------------------------------------------------------------------------------------------

    Private _transactionId As Byte

    ''-------------------------------------------------------------------------------------------------
    '''	<summary>
    '''	Active index
    '''	</summary>
    '''-------------------------------------------------------------------------------------------------

    Protected _activeIndex As Int16 = 0

    ''-------------------------------------------------------------------------------------------------
    '''	<summary>
    '''	Error number
    '''	</summary>
    '''-------------------------------------------------------------------------------------------------

    Protected _lastError As Int16 = 0

    ''-------------------------------------------------------------------------------------------------
    '''	<summary>
    '''	Flag to indicate the table is opened
    '''	</summary>
    '''-------------------------------------------------------------------------------------------------

    Protected _isOpen As Boolean = False

    ''-------------------------------------------------------------------------------------------------
    '''	<summary>
    '''	Name of table
    '''	</summary>
    '''-------------------------------------------------------------------------------------------------

    Protected _fileName As String = String.Empty

    ''-------------------------------------------------------------------------------------------------
    '''	<summary>
    '''	Prefix of the key buffer name
    '''	</summary>
    '''-------------------------------------------------------------------------------------------------

    Protected _keyPrefix As String

    ''-------------------------------------------------------------------------------------------------
    '''	<summary>
    '''	Open mode
    '''	</summary>
    '''-------------------------------------------------------------------------------------------------

    Protected _openMode As btrOpen = btrOpen.Normal

    ''' <summary>
    ''' Both handler chains change only under the instance lock; the Raise methods read each field
    ''' into a local before the null check and invoke.
    ''' </summary>
    Private _progressHandler As ProgressHandler
    Private _statusHandler As StatusHandler

    ''''''''''''''''''''''''''''''''''''''''''''
    '''	Properties
    ''''''''''''''''''''''''''''''''''''''''''''

    Public MustOverride ReadOnly Property TableName() As String Implements ITASDataTable.TableName

    Public MustOverride Function ReIndex() As Boolean Implements ITASDataTable.ReIndex

    ''''''''''''''''''''''''''''''''''''''''''''
    '''	Functions
    ''''''''''''''''''''''''''''''''''''''''''''

    Public Sub New()
        PositionBlock = New Byte(127) {}
        ParamBlock = New Byte(15) {}
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''
    '''	Events
    ''''''''''''''''''''''''''''''''''''''''''''

    <MethodImpl(MethodImplOptions.Synchronized)>
    Protected Sub AddProgressHandler(ByVal handler As ProgressHandler)
        ' Delegate.Combine with a Nothing field returns just the new handler.
        _progressHandler = CType([Delegate].Combine(_progressHandler, handler), ProgressHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Protected Sub RemoveProgressHandler(ByVal handler As ProgressHandler)
        ' The field becomes Nothing once the last handler is removed, and the Raise methods then
        ' do nothing.
        _progressHandler = CType([Delegate].Remove(_progressHandler, handler), ProgressHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Protected Sub AddStatusHandler(ByVal handler As StatusHandler)
        _statusHandler = CType([Delegate].Combine(_statusHandler, handler), StatusHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Protected Sub RemoveStatusHandler(ByVal handler As StatusHandler)
        _statusHandler = CType([Delegate].Remove(_statusHandler, handler), StatusHandler)
    End Sub

    ''' <summary>
    ''' Copying the field to a local keeps a concurrent remove from nulling it between the check and
    ''' the invoke.
    ''' </summary>
    Protected Sub RaiseProgress(ByVal value As Single)
        Dim handler As ProgressHandler = _progressHandler
        If handler IsNot Nothing Then
            handler.Invoke(value)
        End If
    End Sub

    Protected Sub RaiseStatus(ByVal value As Integer)
        Dim handler As StatusHandler = _statusHandler
        If handler IsNot Nothing Then
            handler.Invoke(value)
        End If
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''
    '''	Functions
    ''''''''''''''''''''''''''''''''''''''''''''

    Protected Function GetFolderPath() As String
        Return _folderPath
    End Function

    ''' <summary>
    ''' Appends the looked-up suffix only when it is missing, so folder &amp; file name never
    ''' doubles it; an empty value becomes the suffix alone and Nothing throws on EndsWith.
    ''' </summary>
    Protected Sub SetFolderPath(ByVal value As String)
        If value.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            _folderPath = value
        Else
            _folderPath = value & ResourceStrings.Lookup(1287122108)
        End If
    End Sub

    Public Function GetLastError() As Integer Implements ITASDataTable.GetLastError
        GetLastError = _lastError
    End Function

    ''' <summary>
    ''' Copies the key into a 256-byte buffer one character per byte, where Convert.ToByte throws
    ''' OverflowException for characters above 255, then sends btrOp.BTRVersion with record as the
    ''' data buffer and the RecordBuffer length.
    ''' </summary>
    Public Function RetrieveRecord(ByVal key As String, ByRef record As PackedCharRecord) As Boolean
        Dim lkSize As Long = CUInt(Marshal.SizeOf(System.Type.GetType(ResourceStrings.Lookup(1287101077))))
        Dim keyBuf(255) As Byte
        Dim i As Integer
        Dim keyLen As Byte
        _lastError = 0

        ' Under VB string comparison Nothing equals String.Empty, so a Nothing key also returns
        ' False, with _lastError left at 0.
        If key = String.Empty OrElse key.Length = 0 Then
            Return False
        End If

        keyBuf.Initialize()
        For i = 0 To key.Length - 1
            keyBuf(i) = Convert.ToByte(key(i))
        Next i

        ' Keys must be at most 255 characters: a longer key overflows either the buffer or this
        ' Byte length, outside the Try.
        keyLen = CByte(key.Length)

        Try
            _lastError = BtrieveNative.BTRCALLID(btrOp.BTRVersion, PositionBlock, record, CUInt(RecordBuffer.GetLength()), keyBuf, keyLen, _activeIndex, ParamBlock)
        Catch ex As Exception
            ShowMessage(ex.Message, ResourceStrings.Lookup(1287100997), MessageBoxIcon.Hand)
            Return False
        End Try

        Return ErrorHelper.CheckReturnCode(_lastError, _fileName, ResourceStrings.Lookup(1287101021))
    End Function

    Public Function GetFolder() As String
        Return GetFolderPath()
    End Function

    Public Sub SetFolder(ByVal value As String)
        SetFolderPath(value)
    End Sub

    Public Function GetTransactionId() As Byte
        Return _transactionId
    End Function

    Public Sub SetTransactionId(ByVal value As Byte)
        _transactionId = value
    End Sub

    ''' <summary>
    ''' All four Open variants join folder and _fileName and differ only in the mode and transaction
    ''' id they pass to OpenPath; OpenFile takes a full path instead.
    ''' </summary>
    Public Function OpenTable() As Boolean
        Return OpenPath(GetFolderPath() & _fileName, btrOpen.Normal, TransactionIds.eTrxNone)
    End Function

    Public Function OpenWithMode(ByVal octMode As btrOpen) As Boolean
        Return OpenPath(GetFolderPath() & _fileName, octMode, TransactionIds.eTrxNone)
    End Function

    Public Function OpenWithTransaction(ByVal eTrxId As TransactionIds) As Boolean
        Return OpenPath(GetFolderPath() & _fileName, btrOpen.Normal, eTrxId)
    End Function

    Public Function OpenWithModeAndTransaction(ByVal octMode As btrOpen, ByVal eTrxId As TransactionIds) As Boolean
        Return OpenPath(GetFolderPath() & _fileName, octMode, eTrxId)
    End Function

    Public Function OpenFile(ByVal dbDir As String) As Boolean
        Return OpenPath(dbDir, btrOpen.Normal, TransactionIds.eTrxNone)
    End Function

    ''' <summary>
    ''' Resets _isOpen, records the transaction id in ParamBlock, splits the full path into folder
    ''' and file name so later OpenTable calls reopen the same file, then sends Open with the path
    ''' bytes; _isOpen turns True only on status 0.
    ''' </summary>
    Public Overridable Function OpenPath(ByVal dbDir As String, ByVal octMode As btrOpen, ByVal eTrxId As TransactionIds) As Boolean
        Dim FilePath(255) As Byte
        Dim lenPath As Byte
        _isOpen = False

        _transactionId = CByte(eTrxId)

        '' If the username doesnt follow the client conventions, application will fail
        ParamBlock(12) = &H41    '' A
        ParamBlock(13) = &H41    '' A
        ParamBlock(14) = _transactionId
        ParamBlock(15) = &H0

        ' An empty or Nothing path returns False without any native call and leaves _isOpen False.
        If (dbDir <> String.Empty AndAlso dbDir.Length > 0) Then
            ' Store the database directory

            SetFolderPath(dbDir.Substring(0, dbDir.LastIndexOf(ResourceStrings.Lookup(1287122108))))
            _fileName = dbDir.Substring(dbDir.LastIndexOf(ResourceStrings.Lookup(1287122108)) + 1)

            Dim i As Integer
            For i = 0 To dbDir.Length - 1
                FilePath(i) = Convert.ToByte(dbDir.Chars(i))
            Next
            lenPath = CByte(dbDir.Length)

            ' Open the requested table file
            _lastError = 0
            Try
                ' The open mode goes in the key-number argument, and no data buffer is sent.
                _lastError = BtrieveNative.BTRCALLID(btrOp.Open, PositionBlock, System.IntPtr.Zero, 0, FilePath, lenPath, CShort(octMode), ParamBlock)
            Catch ex As Exception
                ShowMessage(ex.Message, ResourceStrings.Lookup(1287100997), MessageBoxIcon.Hand)
                Return False
            End Try

            If (_lastError = 0) Then
                ' Indicate that the file is opened
                _isOpen = True
            End If
            Return ErrorHelper.CheckReturnCode(_lastError, _fileName, ResourceStrings.Lookup(1287100975))
        End If
        Return False
    End Function

    ''' <summary>
    ''' A closed table returns True with no native call. _isOpen is cleared before the call, so the
    ''' table counts as closed even when the close fails.
    ''' </summary>
    Public Function Close() As Boolean Implements ITASDataTable.Close
        If Not (_isOpen) Then
            Return True
        End If

        _lastError = 0

        _isOpen = False

        Try
            _lastError = BtrieveNative.BTRCALLID(btrOp.Close, PositionBlock, System.IntPtr.Zero, CUInt(RecordBuffer.GetLength()), KeyBuffer.GetBufferPointer(), CByte(0), 0, ParamBlock)
            PositionBlock.Initialize()
        Catch ex As Exception
            ShowMessage(ex.Message, ResourceStrings.Lookup(1287100997), MessageBoxIcon.Hand)
        End Try

        Return ErrorHelper.CheckReturnCode(_lastError, _fileName, ResourceStrings.Lookup(1287100978))
    End Function

    ''' <summary>
    ''' Reads the statistics block for _activeIndex and returns CountWord; when the read fails the
    ''' function ends without Return, so it yields 0. Each Count access makes a fresh native call.
    ''' </summary>
    Private Function GetRecordCount() As Integer
        Dim Record As PackedRecordBlock = Nothing
        If (Me.ReadRecord(Record, _activeIndex)) Then
            Return CInt(Record.HeaderBlock.CountWord)
        End If
    End Function

    ''' <summary>
    ''' Returns HeaderBlock.LeadShortA from the same header read, or 0 when the read fails.
    ''' </summary>
    Private Function GetRecordLength() As Integer
        Dim Record As PackedRecordBlock = Nothing
        If (Me.ReadRecord(Record, _activeIndex)) Then
            Return Record.HeaderBlock.LeadShortA
        End If
    End Function

    Public ReadOnly Property Count() As Integer Implements ITASDataTable.Count
        Get
            Return GetRecordCount()
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements ITASDataTable.Length
        Get
            Return GetRecordLength()
        End Get
    End Property

    ''' <summary>
    ''' Insert and Update both use SaveRecord, with the btrSave value sent as the operation code.
    ''' </summary>
    Public Overridable Function Insert() As Boolean Implements ITASDataTable.Insert
        Return SaveRecord(btrSave.Insert)
    End Function

    Public Function Update() As Boolean Implements ITASDataTable.Update
        Return SaveRecord(btrSave.Update)
    End Function

    ''' <summary>
    ''' Computed from the bound record buffer in memory, with no file access.
    ''' </summary>
    Public ReadOnly Property CRC() As Integer Implements ITASDataTable.CRC
        Get
            Return RecordBuffer.ComputeChecksum()
        End Get
    End Property

    ''' <summary>
    ''' Sends the record and key buffers on _activeIndex. Unlike ExecuteOperation, an exception here
    ''' is shown and does not return early, so the status passed on is whatever _lastError holds.
    ''' </summary>
    Private Function SaveRecord(ByVal eSave As btrSave) As Boolean
        _lastError = 0

        If Not _isOpen Then
            Throw CreateError(_fileName, 3)
        End If

        Try
            _lastError = BtrieveNative.BTRCALLID(CUShort(eSave), PositionBlock, RecordBuffer.GetBufferPointer(), CUInt(RecordBuffer.GetLength()), KeyBuffer.GetBufferPointer(), CByte(KeyBuffer.GetLength()), _activeIndex, ParamBlock)
        Catch ex As Exception
            ShowMessage(ex.Message, ResourceStrings.Lookup(1287100997), MessageBoxIcon.Hand)
        End Try

        If (eSave = btrSave.Insert) Then
            Return ErrorHelper.CheckReturnCode(_lastError, _fileName, ResourceStrings.Lookup(1287100934))
        Else
            Return ErrorHelper.CheckReturnCode(_lastError, _fileName, ResourceStrings.Lookup(1287100939))
        End If
    End Function

    ''' <summary>
    ''' Deletes at the current position, so a Find must position on the record first; throws code 3
    ''' when closed, like the other record operations.
    ''' </summary>
    Public Function DeleteRecord() As Boolean

        _lastError = 0

        If Not _isOpen Then
            Throw CreateError(_fileName, 3)
        End If

        Try
            _lastError = BtrieveNative.BTRCALLID(btrOp.Delete, PositionBlock, RecordBuffer.GetBufferPointer(), CUInt(RecordBuffer.GetLength()), KeyBuffer.GetBufferPointer(), CByte(KeyBuffer.GetLength()), _activeIndex, ParamBlock)
        Catch ex As Exception
            ShowMessage(ex.Message, ResourceStrings.Lookup(1287100997), MessageBoxIcon.Hand)
        End Try

        Return ErrorHelper.CheckReturnCode(_lastError, _fileName, ResourceStrings.Lookup(1287100956))
    End Function

    ''' <summary>
    ''' Recreates the file empty with the same layout. It reads the index-0 statistics block as the
    ''' create spec, closes, creates over the same path, and reopens in _openMode. Only the reopen's
    ''' status decides the result, and _isOpen is not changed here.
    ''' </summary>
    Public Function Zap() As Boolean Implements ITASDataTable.Zap
        Dim i As Integer
        Dim nch As Integer
        Dim rc As Integer

        Dim IPath As String
        Dim layoutLength As Long
        Dim FilePath(255) As Byte

        Dim tRecord As PackedRecordBlock

        tRecord = New PackedRecordBlock

        IPath = GetFolderPath() & _fileName

        ParamBlock(12) = &H41    '' A
        ParamBlock(13) = &H41    '' A

        ' Convert database name to ANSI before calling DLL
        For i = 0 To IPath.Length - 1
            FilePath(i) = Convert.ToByte(IPath.Chars(i))
        Next

        ' ReadRecord throws when the table is closed, so Zap needs an open table; it also sets
        ' _activeIndex to 0.
        Me.ReadRecord(tRecord, 0)
        layoutLength = CUShort(Marshal.SizeOf(tRecord))

        rc = BtrieveNative.BTRCALLID(btrOp.Close, PositionBlock, System.IntPtr.Zero, 0, System.IntPtr.Zero, 0, 0, ParamBlock)
        nch = IPath.Length
        rc = BtrieveNative.BTRCALLID(btrOp.Create, PositionBlock, tRecord, layoutLength, FilePath, CByte(nch), 0, ParamBlock)
        rc = BtrieveNative.BTRCALLID(btrOp.Open, PositionBlock, System.IntPtr.Zero, 0, FilePath, CByte(nch), CShort(_openMode), ParamBlock)

        Return (rc = 0)
    End Function

    ''' <summary>
    ''' Polls up to 20 times, one second apart, for the companion file, raising status with the
    ''' attempt number; then reopens with OpenTable and copies each record of ATable into RTable;
    ''' finally closes both and moves the companion over this file. The result is False if any
    ''' insert failed, otherwise the OpenTable result.
    ''' </summary>
    Protected Function CompactInto(ByVal ATable As TableBase, ByVal RTable As TableBase, ByVal filefix As String) As Boolean

        Dim i As Integer
        i = 0

        While i < 20 And Not File.Exists(GetFolderPath() & filefix)
            RaiseStatus(i)
            System.Threading.Thread.Sleep(1000)
            i = i + 1
        End While

        CompactInto = OpenTable()

        Dim percent As Integer
        Dim nRecords As Integer
        nRecords = 0

        ' The loop advances with this instance's FindNext, which is ATable in both ReIndex
        ' callers, and reads Count, a native statistics call, on every pass.
        If ATable.FindFirst Then
            Do
                RTable.RecordBuffer.CopyFrom(ATable.RecordBuffer)
                If Not RTable.Insert() Then CompactInto = False
                nRecords = nRecords + 1
                ' Progress is raised only when the rounded percent changes; with 400 records,
                ' record 4 gives 1 and record 6 gives CInt(1.5) = 2 under banker's rounding.
                If (CInt(((nRecords / ATable.Count) * 100))) <> percent Then
                    percent = CInt(((nRecords / ATable.Count) * 100))
                    RaiseProgress(CSng(percent))
                End If
            Loop Until Not FindNext
        End If

        Close()
        RTable.Close()
        ' If the companion never appeared, both files are left as they are.
        If File.Exists(GetFolderPath() & filefix) Then
            File.Delete(GetFolderPath() & _fileName)
            File.Move(GetFolderPath() & filefix, GetFolderPath() & _fileName)
        End If
    End Function

    ''' <summary>
    ''' Creates the file named newFileName in this table's folder, using this table's layout.
    ''' </summary>
    Protected Function CreateFile(ByVal newFileName As String) As Boolean
        Dim i, rc, nch As Integer
        Dim nl As Long
        Dim path As String
        Dim fileName(255) As Byte
        Dim Record As PackedRecordBlock

        Record = Nothing

        ' Get the database full path
        path = GetFolderPath() & newFileName

        ' The index-0 statistics block read here becomes the layout for Create, and ReadRecord
        ' throws if the table is not open.
        Call Me.ReadRecord(Record, 0)

        nl = CUShort(Marshal.SizeOf(Record))

        rc = BtrieveNative.BTRCALLID(btrOp.Close, PositionBlock, System.IntPtr.Zero, 0, System.IntPtr.Zero, 0, 0, ParamBlock)

        For i = 0 To path.Length - 1
            ' Convert the DB path to ANSI
            fileName(i) = Convert.ToByte(path.Chars(i))
        Next
        nch = path.Length

        rc = BtrieveNative.BTRCALLID(btrOp.Create, PositionBlock, Record, nl, fileName, CByte(nch), 0, ParamBlock)
        ' The returned status is the Reset's; CompactInto's OpenTable call reopens this table's
        ' own file afterwards.
        rc = BtrieveNative.BTRCALLID(btrOp.Reset, PositionBlock, System.IntPtr.Zero, 0, fileName, CByte(nch), CShort(_openMode), ParamBlock)
        Return (rc = 0)
    End Function

    ''' <summary>
    ''' Clears the active index and the open flag before issuing Reset; always returns True, with
    ''' the status left only in _lastError.
    ''' </summary>
    Protected Function ResetTable() As Boolean
        Dim rc As Integer
        rc = 0

        ' Initialize the active index to 0
        _activeIndex = 0

        _lastError = 0
        _isOpen = False
        PositionBlock.Initialize()

        Try
            _lastError = BtrieveNative.BTRCALLID(btrOp.Reset, PositionBlock, System.IntPtr.Zero, CUInt(RecordBuffer.GetLength()), KeyBuffer.GetBufferPointer(), CByte(0), _activeIndex, ParamBlock)
        Catch ex As Exception
            ShowMessage(ex.Message, ResourceStrings.Lookup(1287100997), MessageBoxIcon.Hand)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Fetches file statistics (GetStat) into rec, sized by Marshal.SizeOf. It also sets
    ''' _activeIndex directly, without the repositioning SetIndex does.
    ''' </summary>
    Protected Function ReadRecord(ByRef rec As PackedRecordBlock, ByVal index As Int16) As Boolean
        Dim l As UShort = CUShort(Marshal.SizeOf(rec))
        Dim dbPath(255) As Byte

        _lastError = 0

        If Not _isOpen Then
            Throw CreateError(_fileName, 3)
        End If

        _activeIndex = index

        Try
            _lastError = BtrieveNative.BTRCALLID(btrOp.GetStat, PositionBlock, rec, l, dbPath, CByte(0), _activeIndex, ParamBlock)
        Catch ex As Exception
            ShowMessage(ex.Message, ResourceStrings.Lookup(1287100997), MessageBoxIcon.Hand)
            Return False
        End Try

        Return ErrorHelper.CheckReturnCode(_lastError, _fileName, ResourceStrings.Lookup(1287101409))
    End Function

    ''' <summary>
    ''' Adds Lock to Op to form the operation code, and passes both buffers by pointer so a key
    ''' written earlier by a SetKey method drives the search; the error context is the operation's
    ''' enum name.
    ''' </summary>
    Private Function ExecuteOperation(ByVal Op As btrOp, ByVal Lock As btrLock) As Boolean
        ' Passing B_MULTIPLE in the locktype parameter causes the operation
        ' to continue until either a match is found or the end of the file
        ' is encountered. When B_MULTIPLE is passed, no data is returned
        Dim ret_val As Boolean = False

        _lastError = 0

        If Not _isOpen Then
            Throw CreateError(_fileName, 3)
        End If

        Try
            _lastError = BtrieveNative.BTRCALLID(CUShort(Op + Lock), PositionBlock, RecordBuffer.GetBufferPointer(), CUInt(RecordBuffer.GetLength()), KeyBuffer.GetBufferPointer(), CByte(KeyBuffer.GetLength()), _activeIndex, ParamBlock)
        Catch ex As Exception
            ShowMessage(ex.Message, ResourceStrings.Lookup(1287100997), MessageBoxIcon.Hand)
            Return False
        End Try

        Return ErrorHelper.CheckReturnCode(_lastError, _fileName, Op.ToString)
    End Function

    ''' <summary>
    ''' Each Find maps to one operation on _activeIndex with no lock by default; callers set the
    ''' index and key first through a subclass SetKey method.
    ''' </summary>
    Public Function FindLessOrEqual(Optional otl As btrLock = btrLock.None) As Boolean Implements ITASDataTable.FindLessOrEqual
        Return ExecuteOperation(btrOp.GetLessThanOrEqual, otl)
    End Function

    Public Function FindLessThan(Optional otl As btrLock = btrLock.None) As Boolean Implements ITASDataTable.FindLessThan
        Return ExecuteOperation(btrOp.GetLessThan, otl)
    End Function

    Public Function FindLast(Optional otl As btrLock = btrLock.None) As Boolean Implements ITASDataTable.FindLast
        Return ExecuteOperation(btrOp.GetLast, otl)
    End Function

    Public Function FindPrevious(Optional otl As btrLock = btrLock.None) As Boolean Implements ITASDataTable.FindPrevious
        Return ExecuteOperation(btrOp.GetPrevious, otl)
    End Function

    Public Function FindExact(Optional otl As btrLock = btrLock.None) As Boolean Implements ITASDataTable.FindExact
        Return ExecuteOperation(btrOp.GetEqual, otl)
    End Function

    Public Function FindNext(Optional otl As btrLock = btrLock.None) As Boolean Implements ITASDataTable.FindNext
        Return ExecuteOperation(btrOp.GetNext, otl)
    End Function

    Public Function FindFirst(Optional otl As btrLock = btrLock.None) As Boolean Implements ITASDataTable.FindFirst
        Return ExecuteOperation(btrOp.GetFirst, otl)
    End Function

    Public Function FindNearest(Optional otl As btrLock = btrLock.None) As Boolean Implements ITASDataTable.FindNearest
        Return ExecuteOperation(btrOp.GetNearest, otl)
    End Function

    ''' <summary>
    ''' Sets _activeIndex to 0 without replacing KeyBuffer, so a following SetIndex(0, ...) will not
    ''' resize the key buffer.
    ''' </summary>
    Public Function GetPosition() As Boolean
        Dim rc As Integer
        Dim pchcnt As Byte
        Dim pBuff1(127) As Byte
        Dim pBuff2() As Byte

        rc = 0
        _lastError = 0

        ' Initialize the active index to 0
        _activeIndex = 0

        pBuff2 = New Byte(254) {}

        Try
            pchcnt = 255

            _lastError = BtrieveNative.BTRCALLID(btrOp.GetPosition, PositionBlock, System.IntPtr.Zero, CUInt(RecordBuffer.GetLength()), KeyBuffer.GetBufferPointer(), CByte(KeyBuffer.GetLength()), _activeIndex, ParamBlock)
        Catch ex As Exception
            ShowMessage(ex.Message, ResourceStrings.Lookup(1287100997), MessageBoxIcon.Hand)
        End Try

        Return ErrorHelper.CheckReturnCode(_lastError, _fileName, ResourceStrings.Lookup(1287101425))
    End Function

    ''' <summary>
    ''' Throws code 3 when closed. On an index change it reads the current position under the old
    ''' index, switches, and uses GetDirect to keep the same record under the new index; the native
    ''' statuses are ignored.
    ''' </summary>
    Protected Sub SetIndex(ByVal index As Int16, ByVal keyLength As Long)
        If Not _isOpen Then
            Throw CreateError(_fileName, 3)
        End If
        If _activeIndex <> index Then
            BtrieveNative.BTRCALLID(btrOp.GetPosition, PositionBlock, System.IntPtr.Zero, CUInt(RecordBuffer.GetLength()), KeyBuffer.GetBufferPointer(), CByte(KeyBuffer.GetLength()), _activeIndex, ParamBlock)

            _activeIndex = index

            BtrieveNative.BTRCALLID(btrOp.GetDirect, PositionBlock, System.IntPtr.Zero, CUInt(RecordBuffer.GetLength()), KeyBuffer.GetBufferPointer(), CByte(KeyBuffer.GetLength()), _activeIndex, ParamBlock)

            ' update the current key path
            KeyBuffer = New RecordBuffer(_keyPrefix & CStr(index), CInt(keyLength))
        End If
    End Sub

    ''' <summary>
    ''' DataColumnCollection.Add with only a name creates a String-typed column.
    ''' </summary>
    Protected Sub EnsureColumn(ByRef dt As DataTable, ByVal col As String)
        If Not (dt.Columns.Contains(col)) Then
            dt.Columns.Add(col)
        End If
    End Sub

    ''' <summary>
    ''' Reads the indexed property propName by reflection for one index range, or for two ranges
    ''' when i2Low and i2High are not both 0. Each value goes into a column whose name joins
    ''' propName with the indexes and looked-up delimiters. A column is added only after its value
    ''' is read, so failed reads add no column.
    ''' </summary>
    Protected Sub CopyPropertiesToRow(ByRef Name As Object, ByRef dr As DataRow, ByRef dt As DataTable, ByVal propName As String, ByVal i1Low As Integer, ByVal i1High As Integer, ByVal i2Low As Integer, ByVal i2High As Integer)
        Dim index1 As Integer = 0
        Dim index2 As Integer = 0

        Dim Column As String = String.Empty
        Dim columnObj As Object

        Dim args1 As Object()
        Dim args2 As Object()

        If i2Low = 0 And i2High = 0 Then
            ' Handle unsubscripted properties
            For index1 = i1Low To i1High
                Column = propName & ResourceStrings.Lookup(1287101378) & CStr(index1) & ResourceStrings.Lookup(1287101386)
                Try
                    args1 = New Object() {index1}

                    columnObj = Name.GetType.GetProperty(propName).GetValue(Name, args1)
                    Me.EnsureColumn(dt, Column)

                    dr.Item(Column) = columnObj
                Catch ex As Exception
                    ' In one-index mode a failure at index 0 is skipped, and a failure at any
                    ' other index ends the whole copy.
                    If index1 = 0 Then '' The column does not exist, so just skip it
                    Else
                        Return
                    End If
                End Try
            Next index1
        Else
            ' Handle subscripted properties
            For index1 = i1Low To i1High
                For index2 = i2Low To i2High
                    Column = propName & ResourceStrings.Lookup(1287101378) & CStr(index1) & ResourceStrings.Lookup(1287101394) & CStr(index2) & ResourceStrings.Lookup(1287101386)
                    Try
                        args2 = New Object() {index1, index2}

                        columnObj = Name.GetType.GetProperty(propName).GetValue(Name, args2)
                        Me.EnsureColumn(dt, Column)

                        dr.Item(Column) = columnObj
                    Catch ex As Exception
                        ' In two-index mode a failure leaves the inner loop only when both indexes
                        ' are nonzero: a failure at (0, 3) goes on to (0, 4), but one at (2, 3)
                        ' moves on to index1 = 3.
                        If Not (index1 = 0) And Not (index2 = 0) Then
                            Exit For
                        End If
                    End Try
                Next index2
            Next index1
        End If
    End Sub

    ''' <summary>
    ''' Sets _lastError before building the exception, so GetLastError still reports the code after
    ''' the throw; code 3 is the one every not-open check here uses.
    ''' </summary>
    Protected Function CreateError(ByVal tableName As String, ByVal cde As Integer) As InvalidOperationException
        _lastError = CShort(cde)
        Return New InvalidOperationException(ResourceStrings.Lookup(1287101402) & tableName & ResourceStrings.Lookup(1287101316) & ErrorHelper.GetErrorText(CShort(cde)))
    End Function

    Protected Delegate Sub ProgressHandler(ByVal value As Single)
    ''' <summary>
    ''' StatusHandler takes a Single, so RaiseStatus widens its Integer argument when it invokes the
    ''' handler.
    ''' </summary>
    Protected Delegate Sub StatusHandler(ByVal value As Single)

End Class
