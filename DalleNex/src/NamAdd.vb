'   Binary record definition (660 Bytes)
'-------------------------------------------
'   Bytes           Pascal Type
'   -----           -----------
'   0 .. 9          String[10] 
'   10 .. 19        String[10] 
'   20 .. 59        String[40] 
'   60 .. 99        String[40] 
'   100 .. 139      String[40] 
'   140 .. 179      String[40] 
'   180 .. 219      String[40] 
'   220 .. 227      String[8] 
'   228 .. 267      String[40] 
'   268 .. 307      String[40] 
'   308 .. 367      String[60] 
'   368 .. 387      String[20] 
'   388 .. 407      String[20] 
'   408 .. 409      String[2] 
'   410 .. 411      UNUSED 
'   412 .. 415      Integer (4 Byte Integer) 
'   416 .. 419      Integer (4 Byte Integer) 
'   420 .. 423      Integer (4 Byte Integer) 
'   424 .. 424      String[1] 
'   425 .. 655      UNUSED 
'   656 .. 659      Integer (4 Byte Integer) 
'   Total Size: 660

Friend NotInheritable Class DeliveryRecord
    Inherits RecordBase
    Implements IMTAPDELRecord


#Region " Class level constants for field sizes/offsets "
    ''' <summary>
    ''' Offsets are counted from the start of the 660-byte buffer. Each _O constant chains from the
    ''' previous field's offset plus its size, so changing one size shifts every later field and
    ''' must match the byte table above.
    ''' </summary>
    Private Const BASE = 0


    ''' <summary>
    ''' The _O suffix holds a byte offset and _S a byte width; the string properties read and write
    ''' exactly _S bytes starting at _O.
    ''' </summary>
    Private Const s1stCode_O = BASE + 0
    Private Const s1stCode_S = 10
    Private Const s2cndCode_O = s1stCode_O + s1stCode_S
    Private Const s2cndCode_S = 10
    Private Const sName_O = s2cndCode_O + s2cndCode_S
    Private Const sName_S = 40
    Private Const sAddr_O = sName_O + sName_S
    Private Const sAddr_S = 40
    ''' <summary>
    ''' The number of address lines stored back to back, each sAddr_S bytes wide.
    ''' </summary>
    Private Const sAddr_A = 4
    ''' <summary>
    ''' 220 = 60 + 40 * 4, right after the four address lines.
    ''' </summary>
    Private Const sZIP_O = sAddr_O + (sAddr_S * sAddr_A)
    Private Const sZIP_S = 8
    Private Const sCountry_O = sZIP_O + sZIP_S
    Private Const sCountry_S = 40
    Private Const sContact_O = sCountry_O + sCountry_S
    Private Const sContact_S = 40
    Private Const sEMail_O = sContact_O + sContact_S
    Private Const sEMail_S = 60
    Private Const sPhone_O = sEMail_O + sEMail_S
    Private Const sPhone_S = 20
    Private Const sFax_O = sPhone_O + sPhone_S
    Private Const sFax_S = 20
    Private Const sECCode_O = sFax_O + sFax_S
    Private Const sECCode_S = 2
    ''' <summary>
    ''' The extra 2 skips the unused bytes 410..411, so 408 + 2 + 2 = 412, and the three integers
    ''' land at 412, 416 and 420.
    ''' </summary>
    Private Const dFstUsed_O = sECCode_O + sECCode_S + 2
    Private Const lFstUsed_S = 4
    Private Const dLstUsed_O = dFstUsed_O + lFstUsed_S
    Private Const lLstUsed_S = 4
    Private Const ldTimUsed_O = dLstUsed_O + lLstUsed_S
    Private Const lTimUsed_S = 4
    Private Const sType_O = ldTimUsed_O + lTimUsed_S
    Private Const sType_S = 1
    ''' <summary>
    ''' Fixed rather than chained, because bytes 425..655 are unused; 656 + 4 = 660 ends the record.
    ''' </summary>
    Private Const lUID_O = 656
    Private Const lUID_S = 4

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        'Provide the record name and size to the underlying record buffer ...
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126348), 660)

    End Sub

#End Region

    '   We will only construct/provide read/write access to those data values that are useful to us
    '   In addition we will avoid the use of all pascal style data types (AnsiString, PChar, Single, Byte, etc)
    '   in favour of proper .NET/VB.NET style data types (String, Integer, etc)

#Region " Public MTAPDEL2 Fields "

    Public Property sDCode() As String Implements IMTAPDELRecord.sDCode
        Get
            ' Reading stops at the first zero byte or after 10 bytes, and the result is trimmed,
            ' so the padding never reaches the caller.
            Return _recordBuffer2.ReadStringRaw(s1stCode_O, s1stCode_S)
        End Get
        Set(ByVal Value As String)
            ' A value longer than 10 characters throws; a shorter one is padded with spaces to
            ' fill the field.
            _recordBuffer2.WriteStringRaw(Value, s1stCode_O, s1stCode_S)
        End Set
    End Property

    Public Property sSuppCode() As String Implements IMTAPDELRecord.sSuppCode
        Get
            Return _recordBuffer2.ReadStringRaw(s2cndCode_O, s2cndCode_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, s2cndCode_O, s2cndCode_S)
        End Set
    End Property

    Public Property sName() As String Implements IMTAPDELRecord.sName
        Get
            Return _recordBuffer2.ReadStringRaw(sName_O, sName_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, sName_O, sName_S)
        End Set
    End Property

    ''' <summary>
    ''' Indexed 1..4 and not part of the interface; the one-based nAddr is shifted to zero-based
    ''' before the offset is computed.
    ''' </summary>
    Public Property sAddr(ByVal nAddr As Integer) As String
        Get
            ' Example: nAddr 3 gives index 2 and offset 60 + 40 * 2 = 140, the third 40-byte slot
            ' in the table.
            Return _recordBuffer2.ReadStringField(sAddr_O, nAddr, sAddr_S, ResourceStrings.Lookup(1287122163), 1, sAddr_A)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, sAddr_O, nAddr, sAddr_S, ResourceStrings.Lookup(1287122163), 1, sAddr_A)
        End Set
    End Property

    ''' <summary>
    ''' The eight-byte field at offset 220, which the constants call ZIP.
    ''' </summary>
    Public Property sPostCode() As String Implements IMTAPDELRecord.sPostCode
        Get
            Return _recordBuffer2.ReadStringRaw(sZIP_O, sZIP_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, sZIP_O, sZIP_S)
        End Set
    End Property

    Public Property sCountry() As String Implements IMTAPDELRecord.sCountry
        Get
            Return _recordBuffer2.ReadStringRaw(sCountry_O, sCountry_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, sCountry_O, sCountry_S)
        End Set
    End Property

    Public Property sContact() As String Implements IMTAPDELRecord.sContact
        Get
            Return _recordBuffer2.ReadStringRaw(sContact_O, sContact_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, sContact_O, sContact_S)
        End Set
    End Property

    Public Property sEMail() As String Implements IMTAPDELRecord.sEMail
        Get
            Return _recordBuffer2.ReadStringRaw(sEMail_O, sEMail_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, sEMail_O, sEMail_S)
        End Set
    End Property

    Public Property Telephone() As String Implements IMTAPDELRecord.Telephone
        Get
            Return _recordBuffer2.ReadStringRaw(sPhone_O, sPhone_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, sPhone_O, sPhone_S)
        End Set
    End Property

    Public Property Fax() As String Implements IMTAPDELRecord.Fax
        Get
            Return _recordBuffer2.ReadStringRaw(sFax_O, sFax_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, sFax_O, sFax_S)
        End Set
    End Property

    ''' <summary>
    ''' Two-byte field at 408, the last string before the unused pair of bytes.
    ''' </summary>
    Public Property sECCode() As String Implements IMTAPDELRecord.sECCode
        Get
            Return _recordBuffer2.ReadStringRaw(sECCode_O, sECCode_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, sECCode_O, sECCode_S)
        End Set
    End Property

    ''' <summary>
    ''' Four-byte integer at 412, read in the machine's byte order; the stored number is returned as
    ''' is.
    ''' </summary>
    Public Property dFirstUsed() As Integer Implements IMTAPDELRecord.dFirstUsed
        Get
            Return _recordBuffer2.ReadInt32(dFstUsed_O)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, dFstUsed_O)
        End Set
    End Property

    Public Property dLastUsed() As Integer Implements IMTAPDELRecord.dLastUsed
        Get
            Return _recordBuffer2.ReadInt32(dLstUsed_O)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, dLstUsed_O)
        End Set
    End Property

    ''' <summary>
    ''' Integer at 420, directly before the one-byte sType field at 424.
    ''' </summary>
    Public Property lTimesUsed() As Integer Implements IMTAPDELRecord.lTimesUsed
        Get
            Return _recordBuffer2.ReadInt32(ldTimUsed_O)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, ldTimUsed_O)
        End Set
    End Property

    Public Property sType() As String Implements IMTAPDELRecord.sType
        Get
            ' Single-byte field: setting an empty string writes one space, which reads back as an
            ' empty string after trimming.
            Return _recordBuffer2.ReadStringRaw(sType_O, sType_S)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, sType_O, sType_S)
        End Set
    End Property

    Public Property lUniqueID() As Integer Implements IMTAPDELRecord.lUniqueID
        Get
            ' Integer at 656, just past the unused block.
            Return _recordBuffer2.ReadInt32(lUID_O)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, lUID_O)
        End Set
    End Property

#End Region

#Region " Record IMTAPDELRecord interface "

    ''' <summary>
    ''' Creates a new object that is a copy of the current instance.
    ''' </summary>
    ''' <returns>A new object that is a copy of this instance.</returns>
    ''' <remarks></remarks>
    Public Function Clone() As IMTAPDELRecord Implements IMTAPDELRecord.Clone

        'Create an instance of a IMTAPDELRecord record ...
        Dim aMTAPDEL02_NAMEAddrRecord As New DeliveryRecord

        'Copy the data from our IMTAPDELRecord into the new record ..
        aMTAPDEL02_NAMEAddrRecord._recordBuffer2.CopyFrom(Me._recordBuffer2)

        'Return the new duplicate record to the caller ...
        Clone = aMTAPDEL02_NAMEAddrRecord

    End Function

#End Region ' Record IMTAPDELRecord interface

#Region " Class Methods "

    ''' <summary>
    ''' Calculates a checksum over the record data
    ''' </summary>
    ''' <returns>Returns the checksum value</returns>
    ''' <remarks></remarks>
    Public Function Checksum() As Integer

        ' The checksum covers the whole buffer, so it changes with any property write, including
        ' the space padding the string setters add.
        Return _recordBuffer2.ComputeChecksum()

    End Function

#End Region

End Class
