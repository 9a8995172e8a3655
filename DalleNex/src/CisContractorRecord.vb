''' <summary>
''' Fixed 2368-byte subcontractor record. The property ranges run back to back from byte 0 to byte
''' 2367 with no gaps, so widening one field shifts every field after it.
''' </summary>
Friend NotInheritable Class CisContractorRecord
    Inherits RecordBase
    Implements IMTACISSCRecord

    ''' <summary>
    ''' Each property maps to a fixed slice of this one buffer and keeps no other state. Code that
    ''' holds _recordBuffer2 therefore sees every property write directly.
    ''' </summary>
    Public Sub New()
        ' 2368 = 320 + 2048, the start and width of sUnused.
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122616), 2368)
    End Sub

    ''' <summary>
    ''' Named NamId here, but it implements lNamID. Code using the interface, as
    ''' CisContractorTable's seek does, sees lNamID.
    ''' </summary>
    Public Property NamId() As Integer Implements IMTACISSCRecord.lNamID
        Get
            Return Me._recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            ' Writes bytes 0-3. sPLCode starts right after, at 4.
            Me._recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property

    Public Property sPLCode() As String Implements IMTACISSCRecord.sPLCode
        Get
            ' sPLCode (bytes 4-13) has the same 10-byte width that CisContractorTable uses in keys
            ' 1 and 2.
            Return Me._recordBuffer2.ReadStringRaw(4, 10)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 4, 10)
        End Set
    End Property

    ''' <summary>
    ''' sBusType at 14 and sUseLegalName at 15 are single bytes between sPLCode (4-13) and
    ''' sTradingName at 16.
    ''' </summary>
    Public Property sBusType() As String Implements IMTACISSCRecord.sBusType
        Get
            Return Me._recordBuffer2.ReadStringRaw(14, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 14, 1)
        End Set
    End Property

    Public Property sUseLegalName() As String Implements IMTACISSCRecord.sUseLegalName
        Get
            Return Me._recordBuffer2.ReadStringRaw(15, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 15, 1)
        End Set
    End Property

    ''' <summary>
    ''' The name block has two 40-byte fields and three 35-byte fields. sTradingName covers 16-55
    ''' and sLegalName 56-95. sForename, sMiddlename and sSurname cover 96-130, 131-165 and 166-200.
    ''' Worked through, 16 + 2×40 + 3×35 = 201, where sNINO starts.
    ''' </summary>
    Public Property sTradingName() As String Implements IMTACISSCRecord.sTradingName
        Get
            Return Me._recordBuffer2.ReadStringRaw(16, 40)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 16, 40)
        End Set
    End Property

    Public Property sLegalName() As String Implements IMTACISSCRecord.sLegalName
        Get
            Return Me._recordBuffer2.ReadStringRaw(56, 40)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 56, 40)
        End Set
    End Property

    Public Property sForename() As String Implements IMTACISSCRecord.sForename
        Get
            Return Me._recordBuffer2.ReadStringRaw(96, 35)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 96, 35)
        End Set
    End Property

    Public Property sMiddlename() As String Implements IMTACISSCRecord.sMiddlename
        Get
            Return Me._recordBuffer2.ReadStringRaw(131, 35)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 131, 35)
        End Set
    End Property

    Public Property sSurname() As String Implements IMTACISSCRecord.sSurname
        Get
            Return Me._recordBuffer2.ReadStringRaw(166, 35)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 166, 35)
        End Set
    End Property

    ''' <summary>
    ''' sNINO covers bytes 201-209, 9 bytes. Utr follows at 210 and sCoRegNo at 220.
    ''' </summary>
    Public Property sNINO() As String Implements IMTACISSCRecord.sNINO
        Get
            Return Me._recordBuffer2.ReadStringRaw(201, 9)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 201, 9)
        End Set
    End Property

    ''' <summary>
    ''' Named Utr here, but exposed through the interface as sUTR.
    ''' </summary>
    Public Property Utr() As String Implements IMTACISSCRecord.sUTR
        Get
            Return Me._recordBuffer2.ReadStringRaw(210, 10)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 210, 10)
        End Set
    End Property

    ''' <summary>
    ''' sCoRegNo covers bytes 220-227. dLastVerified takes the next 4 bytes, 228-231.
    ''' </summary>
    Public Property sCoRegNo() As String Implements IMTACISSCRecord.sCoRegNo
        Get
            Return Me._recordBuffer2.ReadStringRaw(220, 8)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 220, 8)
        End Set
    End Property

    Public Property dLastVerified() As Integer Implements IMTACISSCRecord.dLastVerified
        Get
            ' Held as a 4-byte integer, like the other d fields. No date conversion happens in
            ' this class.
            Return Me._recordBuffer2.ReadInt32(228)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 228)
        End Set
    End Property

    Public Property sVerificationStatus() As String Implements IMTACISSCRecord.sVerificationStatus
        Get
            ' This 1-byte status at byte 232 forms the leading byte of key 2 in
            ' CisContractorTable.
            Return Me._recordBuffer2.ReadStringRaw(232, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 232, 1)
        End Set
    End Property

    ''' <summary>
    ''' sVerificationRef covers 233-245, 13 bytes. That is the same width as sPre07Reference, and
    ''' sPaymentFrequency follows at 246.
    ''' </summary>
    Public Property sVerificationRef() As String Implements IMTACISSCRecord.sVerificationRef
        Get
            Return Me._recordBuffer2.ReadStringRaw(233, 13)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 233, 13)
        End Set
    End Property

    Public Property sPaymentFrequency() As String Implements IMTACISSCRecord.sPaymentFrequency
        Get
            Return Me._recordBuffer2.ReadStringRaw(246, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 246, 1)
        End Set
    End Property

    ''' <summary>
    ''' sPartnershipUTR covers 247-256 with the same 10-byte width as Utr. sPartnershipName covers
    ''' 257-296 with the same 40-byte width as the trading and legal names.
    ''' </summary>
    Public Property sPartnershipUTR() As String Implements IMTACISSCRecord.sPartnershipUTR
        Get
            Return Me._recordBuffer2.ReadStringRaw(247, 10)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 247, 10)
        End Set
    End Property

    Public Property sPartnershipName() As String Implements IMTACISSCRecord.sPartnershipName
        Get
            Return Me._recordBuffer2.ReadStringRaw(257, 40)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 257, 40)
        End Set
    End Property

    ''' <summary>
    ''' The Pre07 group runs from 297: sPre07Type at 297, sPre07CardOrCert at 298, then
    ''' sPre07Reference at 299-311. After that come the two dates at 312-319.
    ''' </summary>
    Public Property sPre07Type() As String Implements IMTACISSCRecord.sPre07Type
        Get
            Return Me._recordBuffer2.ReadStringRaw(297, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 297, 1)
        End Set
    End Property

    Public Property sPre07CardOrCert() As String Implements IMTACISSCRecord.sPre07CardOrCert
        Get
            Return Me._recordBuffer2.ReadStringRaw(298, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 298, 1)
        End Set
    End Property

    Public Property sPre07Reference() As String Implements IMTACISSCRecord.sPre07Reference
        Get
            Return Me._recordBuffer2.ReadStringRaw(299, 13)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 299, 13)
        End Set
    End Property

    Public Property dPre07ValidFrom() As Integer Implements IMTACISSCRecord.dPre07ValidFrom
        Get
            ' dPre07ValidFrom and dPre07ValidTo are adjacent 4-byte integers at 312 and 316.
            ' sUnused begins right after them at 320.
            Return Me._recordBuffer2.ReadInt32(312)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 312)
        End Set
    End Property

    Public Property dPre07ValidTo() As Integer Implements IMTACISSCRecord.dPre07ValidTo
        Get
            Return Me._recordBuffer2.ReadInt32(316)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 316)
        End Set
    End Property

    ''' <summary>
    ''' sUnused covers 320-2367 and ends exactly at the buffer length set in New. Widening any field
    ''' above means taking bytes from here, or changing both this width and the size in New.
    ''' </summary>
    Public Property sUnused() As String Implements IMTACISSCRecord.sUnused
        Get
            Return Me._recordBuffer2.ReadStringRaw(320, 2048)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 320, 2048)
        End Set
    End Property

    ''' <summary>
    ''' The copy is returned through the interface. Setting properties on it leaves this record's
    ''' bytes unchanged, because New gave it a separate buffer.
    ''' </summary>
    Public Function Clone() As IMTACISSCRecord Implements IMTACISSCRecord.Clone
        Dim record As New CisContractorRecord
        ' The clone gets its own buffer from New, filled from this one.
        record._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return record
    End Function

    Public Function GetLength() As Integer
        ' Returns the buffer's ComputeChecksum result. The record length is fixed at 2368 in New.
        Return Me._recordBuffer2.ComputeChecksum()
    End Function

End Class
