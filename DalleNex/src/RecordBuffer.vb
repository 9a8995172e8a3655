' Keeps one fixed-length record as a block of unmanaged memory and reads and writes typed fields
' in it at byte offsets supplied by record classes such as DeliveryRecord. The constructor first
' runs the registry-based registration check, shows a warning dialog and throws when it fails, and
' only then allocates and zero-fills the block. Scalar accessors call Marshal read and write
' methods at a byte offset. The At variants validate one or two array indices and shift them to
' zero-based. The Field variants either pass a single index on to the At methods or, for strings,
' only shift it, and ComputeOffset then turns the indices into a byte offset. Strings are stored
' one byte per character, padded with spaces on write, and cut at the first zero byte and trimmed
' on read, while CopyFrom, CopyTo and ComputeChecksum handle the whole block through a managed
' byte array.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' Holds the binary data of a record in unmanaged memory and provides typed read/write access to it
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class RecordBuffer
    Inherits ErrorHelper

    ''' <summary>
    ''' Element sizes for the typed array accessors, from Marshal.SizeOf of types whose names are
    ''' looked up at construction; each is the stride ComputeOffset multiplies an index by for that
    ''' value type.
    ''' </summary>
    Private _shortSize As Integer = Marshal.SizeOf(Type.GetType(ResourceStrings.Lookup(1287100532)))
    Private _intSize As Integer = Marshal.SizeOf(Type.GetType(ResourceStrings.Lookup(1287100483)))
    Private _currencySize As Integer = Marshal.SizeOf(Type.GetType(ResourceStrings.Lookup(1287100510)))
    Private _singleSize As Integer = Marshal.SizeOf(Type.GetType(ResourceStrings.Lookup(1287100461)))
    Private _doubleSize As Integer = Marshal.SizeOf(Type.GetType(ResourceStrings.Lookup(1287100473)))
    Private _elementType As Type
    ''' <summary>
    ''' The record size given to the constructor; it fixes how many bytes are allocated, cleared,
    ''' copied and checksummed.
    ''' </summary>
    Private _length As Integer = 0
    ''' <summary>
    ''' Unmanaged block from AllocHGlobal; it is IntPtr.Zero until the first allocation and is freed
    ''' and replaced on each AllocateBuffer call.
    ''' </summary>
    Private _buffer As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Shared by all instances, so CheckRegistration returns False for every record until
    ''' SetRegistryName supplies a non-empty name.
    ''' </summary>
    Private Shared _registryName As String
    ''' <summary>
    ''' The dialog only shows when the failing record name differs from this one. Repeated failures
    ''' for one record type warn once, while alternating names each warn again.
    ''' </summary>
    Private Shared _lastWarnedName As String

    ''' <summary>
    ''' The check runs on every construction, and a failure always ends in DataException after the
    ''' optional dialog, so no buffer is allocated and the owning record's constructor fails too.
    ''' </summary>
    Friend Sub New(ByVal recordName As String, ByVal recordLength As Integer)
        If Not IsRegistered() Then
            If recordName <> _lastWarnedName Then
                _lastWarnedName = recordName
                MessageBox.Show(ResourceStrings.Lookup(1287100437) & Environment.NewLine & Environment.NewLine & ResourceStrings.Lookup(1287100875) & Environment.NewLine & ResourceStrings.Lookup(1287100807), ResourceStrings.Lookup(1287100791), MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If
            Throw New DataException(ResourceStrings.Lookup(1287100764))
        End If
        ' _length has to be set before AllocateBuffer, which sizes and zero-fills the block from
        ' it.
        _length = recordLength
        AllocateBuffer()
    End Sub

    Public Shared Function IsRegistered() As Boolean
        Return CheckRegistration()
    End Function

    ''' <summary>
    ''' Must be called before any record is constructed, since this name is both the suffix of the
    ''' registry subkey and the text the decoded registry value is compared with.
    ''' </summary>
    Public Shared Sub SetRegistryName(ByVal name As String)
        _registryName = name
    End Sub

    ''' <summary>
    ''' The result keeps the Boolean default False when the name is unset or empty, the subkey is
    ''' missing, or the value is absent; only a decoded value equal to the name yields True.
    ''' </summary>
    Private Shared Function CheckRegistration() As Boolean
        Dim result As Boolean
        If _registryName IsNot Nothing AndAlso _registryName.Length <> 0 Then
            ' Opened read-only under HKEY_CLASSES_ROOT, at a looked-up prefix followed by the
            ' registry name.
            Dim key As RegistryKey = Registry.ClassesRoot.OpenSubKey(ResourceStrings.Lookup(1287100585) & _registryName, False)
            If key IsNot Nothing AndAlso key.GetValue(ResourceStrings.Lookup(1287100602)) IsNot Nothing Then
                result = DecodeKey(key.GetValue(ResourceStrings.Lookup(1287100602)).ToString()) = _registryName
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Builds the comparison text in two passes using one character mapping. Characters found in
    ''' one looked-up set are kept; any other character is joined to a looked-up prefix, converted
    ''' with CInt and used as a one-based position in a second looked-up string.
    ''' </summary>
    Private Shared Function DecodeKey(ByVal value As String) As String
        Dim i As Integer
        Dim builder As New StringBuilder(value.Length)
        Dim decoded As String
        For i = 0 To value.Length - 1
            If ResourceStrings.Lookup(1287100558).Contains(value.Substring(i, 1)) Then
                builder.Append(value.Substring(i, 1))
            Else
                ' Subtracting 1 turns the one-based number into a Substring index; if the joined
                ' text is not numeric, CInt throws and the registration check fails with an
                ' exception rather than returning False.
                builder.Append(ResourceStrings.Lookup(1287100565).Substring(CInt(ResourceStrings.Lookup(1287100527) & value.Substring(i, 1)) - 1, 1))
            End If
        Next
        decoded = builder.ToString()
        builder.Clear()
        ' The second pass walks the first-pass result backwards from index Length-6 down to 1 and
        ' maps again; for a 10-character result it visits indices 4, 3, 2, 1.
        For i = decoded.Length - 6 To 1 Step -1
            If ResourceStrings.Lookup(1287100558).Contains(decoded.Substring(i, 1)) Then
                builder.Append(decoded.Substring(i, 1))
            Else
                builder.Append(ResourceStrings.Lookup(1287100565).Substring(CInt(ResourceStrings.Lookup(1287100527) & decoded.Substring(i, 1)) - 1, 1))
            End If
        Next
        ' The output is the first character, then the reversed and remapped middle, then the last
        ' five characters unchanged; for length 10 that is 1 + 4 + 5 = 10 characters. A first-pass
        ' result shorter than five characters makes Substring throw here.
        Return decoded.Substring(0, 1) & builder.ToString() & decoded.Substring(decoded.Length - 5, 5)
    End Function

    ''' <summary>
    ''' The block is copied into a managed array and passed to Crc32Calculator, so the result
    ''' depends on every record byte, including padding and unused areas.
    ''' </summary>
    Friend Function ComputeChecksum() As Integer
        Dim crc As Crc32Calculator
        Dim data(_length) As Byte
        crc = New Crc32Calculator()
        Marshal.Copy(_buffer, data, 0, _length)
        Return crc.ComputeCrc(data)
    End Function

    ''' <summary>
    ''' Copies this record's _length bytes into target through a managed array, so the target block
    ''' must be at least that long.
    ''' </summary>
    Friend Sub CopyTo(ByVal target As RecordBuffer)
        Dim data(_length) As Byte
        data.Initialize()
        Marshal.Copy(_buffer, data, 0, _length)
        Marshal.Copy(data, 0, target.GetBufferPointer(), _length)
    End Sub

    ''' <summary>
    ''' Reads _length bytes of this instance's size from source, so source must be at least as long;
    ''' Clone relies on this to duplicate a record of the same size.
    ''' </summary>
    Friend Sub CopyFrom(ByVal source As RecordBuffer)
        Dim data(_length) As Byte
        data.Initialize()
        Marshal.Copy(source.GetBufferPointer(), data, 0, _length)
        Marshal.Copy(data, 0, _buffer, _length)
    End Sub

    ''' <summary>
    ''' A pointer obtained here points to freed memory after Reinitialize, which releases the block
    ''' and allocates a new one.
    ''' </summary>
    Friend Function GetBufferPointer() As IntPtr
        GetBufferPointer = _buffer
    End Function

    Friend Function GetLength() As Integer
        GetLength = _length
    End Function

    ''' <summary>
    ''' Clears the record by replacing the block with a fresh zero-filled one of the same length.
    ''' </summary>
    Friend Sub Reinitialize()
        AllocateBuffer()
    End Sub

    ''' <summary>
    ''' AllocHGlobal leaves memory uninitialised, so a zeroed managed array is copied in; a fresh
    ''' record therefore reads 0 from integer fields and an empty string from string fields, because
    ''' their first byte is zero.
    ''' </summary>
    Private Sub AllocateBuffer()
        If _buffer <> IntPtr.Zero Then
            Marshal.FreeHGlobal(_buffer)
            ' Resetting the field before allocating means a failed allocation leaves IntPtr.Zero
            ' rather than a pointer to the freed block.
            _buffer = IntPtr.Zero
        End If
        Try
            Dim data(_length) As Byte
            data.Initialize()
            _buffer = Marshal.AllocHGlobal(_length)
            Marshal.Copy(data, 0, _buffer, _length)
        Catch ex As OutOfMemoryException
            Me.ShowMessage(ex.Message, ResourceStrings.Lookup(1287101121), MessageBoxIcon.Hand)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When the lower bound is 1, subtracting 1 makes the index zero-based; any other lower bound,
    ''' 0 included, leaves it unchanged, and upperBound plays no part.
    ''' </summary>
    Private Function AdjustIndex(ByVal index As Integer, ByVal lowerBound As Integer, ByVal upperBound As Integer) As Integer
        If lowerBound <> 1 Then
            Return index
        End If
        Return index - 1
    End Function

    ''' <summary>
    ''' Row-major layout: index1 steps by one element and index2 by a row of length1 elements.
    ''' Example: offset 0, element size 4, length1 3, index1 2, index2 1 gives 0 + 4 * (3 * 1 + 2) =
    ''' 20.
    ''' </summary>
    Private Function ComputeOffset(ByVal offset As Integer, ByVal elementSize As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer) As Integer
        Return offset + elementSize * (length1 * index2 + index1)
    End Function

    ''' <summary>
    ''' The ByRef parameters let ValidateIndex rewrite the caller's indices and upper bounds; the At
    ''' methods compute their offset from these rewritten zero-based values.
    ''' </summary>
    Private Sub ValidateIndices(ByVal name1 As String, ByRef index1 As Integer, ByVal lower1 As Integer, ByRef upper1 As Integer, ByVal name2 As String, ByRef index2 As Integer, ByVal lower2 As Integer, ByRef upper2 As Integer)
        Me.ValidateIndex(name1, index1, lower1, upper1)
        Me.ValidateIndex(name2, index2, lower2, upper2)
    End Sub

    ''' <summary>
    ''' An empty name skips the check and leaves index and bounds untouched; the single-index
    ''' wrappers use this for the second dimension.
    ''' </summary>
    Private Sub ValidateIndex(ByVal name As String, ByRef index As Integer, ByVal lowerBound As Integer, ByRef upperBound As Integer)
        Dim originalIndex As Integer = index
        Dim originalLower As Integer = lowerBound
        Dim originalUpper As Integer = upperBound
        If name.Length = 0 Then
            Return
        End If
        index = Me.AdjustIndex(index, lowerBound, upperBound)
        ' For a zero-based range the inclusive upper bound becomes exclusive (0..3 becomes 4). A
        ' one-based upper bound already equals the element count, so for lower bounds 0 and 1
        ' upperBound ends as the count.
        If lowerBound = 0 Then
            upperBound = originalUpper + 1
        End If
        ' Lower bound 1 becomes 0 to match the shifted index. Example with bounds 1..4: index 4
        ' becomes 3 and passes, while index 5 becomes 4 and throws, and the error reports the
        ' original bounds.
        lowerBound = Me.AdjustIndex(lowerBound, lowerBound, upperBound)
        If index < lowerBound Or index >= upperBound Then
            Throw ErrorHelper.CreateRangeOutOfRange(name, originalLower, originalUpper)
        End If
    End Sub

    ''' <summary>
    ''' Offsets are byte offsets from the start of the block, read in the machine's byte order; the
    ''' caller must keep offset plus the value size within the constructed length.
    ''' </summary>
    Public Function ReadInt16(ByVal offset As Integer) As Short
        Return Marshal.ReadInt16(_buffer, offset)
    End Function

    Public Sub WriteInt16(ByVal value As Short, ByVal offset As Integer)
        Marshal.WriteInt16(_buffer, offset, value)
    End Sub

    ''' <summary>
    ''' Single-index wrapper: it passes index2 0 and an empty second name, so only the first index
    ''' is checked and the offset reduces to offset + element size * zero-based index.
    ''' </summary>
    Public Function ReadShortField(ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer) As Short
        Return Me.ReadShortAt(offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Function

    Public Sub WriteShortField(ByVal value As Short, ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer)
        Me.WriteShortAt(value, offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Sub

    ''' <summary>
    ''' Validation has to come before ComputeOffset, because it shifts index1 and index2 to
    ''' zero-based.
    ''' </summary>
    Public Function ReadShortAt(ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer) As Short
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Return Me.ReadInt16(Me.ComputeOffset(offset, _shortSize, index1, index2, length1))
    End Function

    Public Sub WriteShortAt(ByVal value As Short, ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer)
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Me.WriteInt16(value, Me.ComputeOffset(offset, _shortSize, index1, index2, length1))
    End Sub

    Public Function ReadInt32(ByVal offset As Integer) As Integer
        Return Marshal.ReadInt32(_buffer, offset)
    End Function

    Public Sub WriteInt32(ByVal value As Integer, ByVal offset As Integer)
        Marshal.WriteInt32(_buffer, offset, value)
    End Sub

    Public Function ReadIntField(ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer) As Integer
        Return ReadIntAt(offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Function

    Public Sub WriteIntField(ByVal value As Integer, ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer)
        Me.WriteIntAt(value, offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Sub

    Public Sub WriteIntAt(ByVal value As Integer, ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer)
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Me.WriteInt32(value, Me.ComputeOffset(offset, _intSize, index1, index2, length1))
    End Sub

    Public Function ReadIntAt(ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer) As Integer
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Return ReadInt32(Me.ComputeOffset(offset, _intSize, index1, index2, length1))
    End Function

    ''' <summary>
    ''' Stored as an 8-byte OLE Automation currency, a 64-bit integer scaled by 10,000: a stored
    ''' 12345 reads back as 1.2345.
    ''' </summary>
    Public Function ReadDecimal(ByVal offset As Integer) As Decimal
        Dim value As Long = Marshal.ReadInt64(_buffer, offset)
        Return Decimal.FromOACurrency(value)
    End Function

    ''' <summary>
    ''' ToOACurrency scales by 10,000 and throws OverflowException when the result leaves the Int64
    ''' range.
    ''' </summary>
    Public Sub WriteDecimal(ByVal value As Decimal, ByVal offset As Integer)
        Marshal.WriteInt64(_buffer, offset, Decimal.ToOACurrency(value))
    End Sub

    Public Function ReadDecimalField(ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer) As Decimal
        Return ReadDecimalAt(offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Function

    Public Sub WriteDecimalField(ByVal value As Decimal, ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer)
        Me.WriteDecimalAt(value, offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Sub

    Public Sub WriteDecimalAt(ByVal value As Decimal, ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer)
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Me.WriteDecimal(value, Me.ComputeOffset(offset, _currencySize, index1, index2, length1))
    End Sub

    Public Function ReadDecimalAt(ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer) As Decimal
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Return ReadDecimal(Me.ComputeOffset(offset, _currencySize, index1, index2, length1))
    End Function

    ''' <summary>
    ''' Marshal has no single-precision read, so four bytes are copied into a one-element array and
    ''' taken from there; ReadDouble and the two writers work the same way.
    ''' </summary>
    Public Function ReadSingle(ByVal offset As Integer) As Single
        Dim values As Single()
        values = New Single() {0.0F}
        Marshal.Copy(_buffer + offset, values, 0, 1)
        Return values(0)
    End Function

    Public Sub WriteSingle(ByVal value As Single, ByVal offset As Integer)
        Dim values As Single()
        values = New Single() {value}
        Marshal.Copy(values, 0, _buffer + offset, 1)
    End Sub

    Public Function ReadSingleField(ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer) As Single
        Return ReadSingleAt(offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Function

    Public Sub WriteSingleField(ByVal value As Single, ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer)
        Me.WriteSingleAt(value, offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Sub

    Public Sub WriteSingleAt(ByVal value As Single, ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer)
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Me.WriteSingle(value, Me.ComputeOffset(offset, _singleSize, index1, index2, length1))
    End Sub

    Public Function ReadSingleAt(ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer) As Single
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Return ReadSingle(Me.ComputeOffset(offset, _singleSize, index1, index2, length1))
    End Function

    Public Function ReadDouble(ByVal offset As Integer) As Double
        Dim values As Double()
        values = New Double() {0.0R}
        Marshal.Copy(_buffer + offset, values, 0, 1)
        Return values(0)
    End Function

    Public Sub WriteDouble(ByVal value As Double, ByVal offset As Integer)
        Dim values As Double()
        values = New Double() {value}
        Marshal.Copy(values, 0, _buffer + offset, 1)
    End Sub

    Public Function ReadDoubleField(ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer) As Double
        Return ReadDoubleAt(offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Function

    Public Sub WriteDoubleField(ByVal value As Double, ByVal offset As Integer, ByVal index As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer)
        Me.WriteDoubleAt(value, offset, index, 0, 0, name, lowerBound, upperBound, String.Empty, 0, 0)
    End Sub

    Public Sub WriteDoubleAt(ByVal value As Double, ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer)
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Me.WriteDouble(value, Me.ComputeOffset(offset, _doubleSize, index1, index2, length1))
    End Sub

    Public Function ReadDoubleAt(ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal length1 As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer) As Double
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Return ReadDouble(Me.ComputeOffset(offset, _doubleSize, index1, index2, length1))
    End Function

    ''' <summary>
    ''' Reads at most size bytes and stops at the first zero byte; each byte becomes the character
    ''' with the same code, 0 to 255.
    ''' </summary>
    Private Function ReadStringValue(ByVal offset As Integer, ByVal size As Integer) As String
        Dim b As Byte
        Dim i As Integer
        Dim builder As New StringBuilder(size)
        For i = 0 To size - 1
            b = Marshal.ReadByte(_buffer, offset + i)
            If b = 0 Then
                Exit For
            End If
            builder.Append(Convert.ToChar(b))
        Next
        ' Trim removes the space padding WriteStringValue adds, along with any leading or trailing
        ' white space in the stored text.
        Return builder.ToString().Trim()
    End Function

    ''' <summary>
    ''' value must not be Nothing, since its Length is read first. Longer than size throws;
    ''' otherwise exactly size bytes are written, and each character must have a code from 0 to 255
    ''' or Convert.ToByte throws.
    ''' </summary>
    Private Sub WriteStringValue(ByVal value As String, ByVal offset As Integer, ByVal size As Integer)
        Dim i As Integer
        Dim builder As New StringBuilder(size)
        If value.Length > size Then
            Throw ErrorHelper.CreateOutOfRange(GetCallerPropertyName(), size)
        End If
        builder.Append(value)
        For i = 0 To size - 1
            If i < value.Length Then
                Marshal.WriteByte(_buffer, offset + i, Convert.ToByte(builder(i)))
            Else
                ' Byte 32 is a space: writing "AB" into a 10-byte field stores A, B and eight
                ' spaces.
                Marshal.WriteByte(_buffer, offset + i, CByte(32))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Names the property for the out-of-range error by taking the method four frames up the call
    ''' stack. The frame reached depends on the exact depth of the calls through WriteStringValue,
    ''' so adding or removing a call level changes which method is named.
    ''' </summary>
    Private Function GetCallerPropertyName() As String
        Dim name As String = New StackFrame(4).GetMethod().Name
        ' Each match strips a fixed count of leading characters (five or four), tied to the
        ' looked-up prefix; the four checks run in sequence on the already shortened name.
        If name.ToLower().StartsWith(ResourceStrings.Lookup(1287101091)) Then
            name = name.Substring(5)
        End If
        If name.ToLower().StartsWith(ResourceStrings.Lookup(1287101111)) Then
            name = name.Substring(4)
        End If
        If name.ToLower().StartsWith(ResourceStrings.Lookup(1287101114)) Then
            name = name.Substring(5)
        End If
        If name.ToLower().StartsWith(ResourceStrings.Lookup(1287101070)) Then
            name = name.Substring(4)
        End If
        Return name
    End Function

    ''' <summary>
    ''' Unindexed access used by record properties: it covers only the bytes from offset to offset +
    ''' size - 1.
    ''' </summary>
    Public Function ReadStringRaw(ByVal offset As Integer, ByVal size As Integer) As String
        Return ReadStringValue(offset, size)
    End Function

    Public Sub WriteStringRaw(ByVal value As String, ByVal offset As Integer, ByVal size As Integer)
        Me.WriteStringValue(value, offset, size)
    End Sub

    ''' <summary>
    ''' Shifts a one-based index to zero-based and computes offset + size * index; name and
    ''' upperBound take no part in the result.
    ''' </summary>
    Public Function ReadStringField(ByVal offset As Integer, ByVal index As Integer, ByVal size As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer) As String
        index = Me.AdjustIndex(index, lowerBound, upperBound)
        Return ReadStringValue(Me.ComputeOffset(offset, size, index, 0, 0), size)
    End Function

    Public Sub WriteStringField(ByVal value As String, ByVal offset As Integer, ByVal index As Integer, ByVal size As Integer, ByVal name As String, ByVal lowerBound As Integer, ByVal upperBound As Integer)
        index = Me.AdjustIndex(index, lowerBound, upperBound)
        Me.WriteStringValue(value, Me.ComputeOffset(offset, size, index, 0, 0), size)
    End Sub

    Public Function ReadStringAt(ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal size As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer) As String
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        ' upper1 serves as the row length here. When name1 is non-empty, ValidateIndices has just
        ' rewritten it to the element count of the first dimension, so the validation call must
        ' come first.
        Return ReadStringValue(Me.ComputeOffset(offset, size, index1, index2, upper1), size)
    End Function

    Public Sub WriteStringAt(ByVal value As String, ByVal offset As Integer, ByVal index1 As Integer, ByVal index2 As Integer, ByVal size As Integer, ByVal name1 As String, ByVal lower1 As Integer, ByVal upper1 As Integer, ByVal name2 As String, ByVal lower2 As Integer, ByVal upper2 As Integer)
        Me.ValidateIndices(name1, index1, lower1, upper1, name2, index2, lower2, upper2)
        Me.WriteStringValue(value, Me.ComputeOffset(offset, size, index1, index2, upper1), size)
    End Sub

End Class
