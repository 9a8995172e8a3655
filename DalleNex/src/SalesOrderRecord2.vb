' Maps a 220-byte order record onto typed properties, each reading or writing a fixed byte range
' of _recordBuffer2. Numbers and dates are Int32, quantities are Single, and codes and text are
' fixed-width strings. Fields run end to end with no gaps, and the last Int32 at 216 ends at byte
' 219, so changing any width means moving every later offset. Clone copies the whole buffer into a
' new record.
Option Strict Off
Option Explicit On

Friend NotInheritable Class SalesOrderRecord2
    Inherits RecordBase
    Implements DalleNex.IMTW541Record

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287112779), 220)
    End Sub

    Public Property lSONum() As Integer Implements DalleNex.IMTW541Record.lSONum
        Get
            lSONum = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property


    Public Property sCCode() As String Implements DalleNex.IMTW541Record.sCCode
        Get
            ' 12 characters from byte 4 end at 15; the 32-character name follows at 16, and the
            ' 20-character field at 48–67.
            sCCode = _recordBuffer2.ReadStringRaw(4, 12)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 4, 12)
        End Set
    End Property


    Public Property sName() As String Implements DalleNex.IMTW541Record.sName
        Get
            sName = _recordBuffer2.ReadStringRaw(16, 32)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 16, 32)
        End Set
    End Property


    Public Property sPCode() As String Implements DalleNex.IMTW541Record.sPCode
        Get
            sPCode = _recordBuffer2.ReadStringRaw(48, 20)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 48, 20)
        End Set
    End Property


    ''' <summary>
    ''' The date is held as a plain Int32; no conversion happens here.
    ''' </summary>
    Public Property dSODate() As Integer Implements DalleNex.IMTW541Record.dSODate
        Get
            dSODate = _recordBuffer2.ReadInt32(68)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 68)
        End Set
    End Property


    Public Property sSODesc() As String Implements DalleNex.IMTW541Record.sSODesc
        Get
            sSODesc = _recordBuffer2.ReadStringRaw(72, 20)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 72, 20)
        End Set
    End Property


    Public Property sngQty() As Single Implements DalleNex.IMTW541Record.sngQty
        Get
            ' Single values take 4 bytes, so the quantity ends at 95 and sCustOrd starts at 96;
            ' the three later quantities sit at 128, 132 and 136.
            sngQty = _recordBuffer2.ReadSingle(92)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 92)
        End Set
    End Property


    Public Property sCustOrd() As String Implements DalleNex.IMTW541Record.sCustOrd
        Get
            sCustOrd = _recordBuffer2.ReadStringRaw(96, 32)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 96, 32)
        End Set
    End Property


    Public Property sngBOQty() As Single Implements DalleNex.IMTW541Record.sngBOQty
        Get
            sngBOQty = _recordBuffer2.ReadSingle(128)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 128)
        End Set
    End Property


    Public Property sngShipQty() As Single Implements DalleNex.IMTW541Record.sngShipQty
        Get
            sngShipQty = _recordBuffer2.ReadSingle(132)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 132)
        End Set
    End Property


    Public Property sngInvdQty() As Single Implements DalleNex.IMTW541Record.sngInvdQty
        Get
            sngInvdQty = _recordBuffer2.ReadSingle(136)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 136)
        End Set
    End Property


    Public Property sDesc() As String Implements DalleNex.IMTW541Record.sDesc
        Get
            ' 72 characters from 140 end at 211, leaving the last eight bytes for dDateSent (212)
            ' and lBatch (216).
            sDesc = _recordBuffer2.ReadStringRaw(140, 72)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 140, 72)
        End Set
    End Property


    Public Property dDateSent() As Integer Implements DalleNex.IMTW541Record.dDateSent
        Get
            dDateSent = _recordBuffer2.ReadInt32(212)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 212)
        End Set
    End Property


    Public Property lBatch() As Integer Implements DalleNex.IMTW541Record.lBatch
        Get
            lBatch = _recordBuffer2.ReadInt32(216)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 216)
        End Set
    End Property


    Public Function Clone() As IMTW541Record Implements IMTW541Record.Clone
        ' The new record's constructor allocates its own 220-byte buffer, which CopyFrom then
        ' fills from this one.
        Dim recordCopy As New SalesOrderRecord2
        recordCopy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = recordCopy
    End Function

    Public Overloads Function RecordLength() As Integer
        ' The value comes from the buffer's ComputeChecksum, not from the 220 given to the
        ' constructor.
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class
