' Wraps Btrieve transaction begin, commit and abort calls behind shared, process-wide state: a
' mode, a set of enabled-group bits and an active flag for each transaction id. Start, Finish and
' Cancel all go through Dispatch. Dispatch skips the native call and returns 0 when the mode is
' Disabled, or when the mode is Selected and IsTrxEnabled finds the id's group bit missing.
' Because every field is Shared, all instances and threads see the same settings.
Partial Friend NotInheritable Class TransactionTracker
    Private Shared _mode As eTrxMode
    Private Shared _trxFlags As Integer
    ''' <summary>
    ''' Indexed by transaction id, so ids must lie between 0 and 35. An entry is set on begin and
    ''' cleared on commit or abort, before the native call's status is known.
    ''' </summary>
    Private Shared _active As Boolean() = New Boolean(35) {}

    Public Sub New()
    End Sub

    Public Shared Function GetCurrentId() As Integer
        ' Returns the group bit set that IsTrxEnabled tests against.
        Return _trxFlags
    End Function

    Public Shared Sub SetCurrentId(ByVal Value As Integer)
        _trxFlags = Value
    End Sub

    Public Shared Function GetMode() As eTrxMode
        Return _mode
    End Function

    Public Shared Sub SetMode(ByVal Value As eTrxMode)
        _mode = Value
    End Sub

    Public Shared Function Start(ByVal trxId As TransactionIds) As Integer
        Return Dispatch(TrxAction.Begin, trxId)
    End Function

    Public Shared Function Finish(ByVal trxId As TransactionIds) As Integer
        Return Dispatch(TrxAction.Commit, trxId)
    End Function

    Public Shared Function Cancel(ByVal trxId As TransactionIds) As Integer
        Return Dispatch(TrxAction.Abort, trxId)
    End Function

    Protected Shared Function Dispatch(ByVal action As TrxAction, ByVal trxId As TransactionIds) As Integer
        Dim keyBuf As Byte()
        Dim operation As UShort
        Dim status As Integer
        Dim result As Integer
        Dim dataBuf As Byte() = New Byte(127) {}
        keyBuf = New Byte(15) {}
        If _mode = eTrxMode.Disabled Then
            result = 0
        ElseIf _mode = eTrxMode.Selected AndAlso Not IsTrxEnabled(trxId) Then
            result = 0
        Else
            ' Key bytes 12 to 15 carry two fixed bytes, the id as a byte and a zero. CByte throws
            ' OverflowException for an id above 255.
            keyBuf(12) = 65
            keyBuf(13) = 65
            keyBuf(14) = CByte(trxId)
            keyBuf(15) = 0
            Select Case action
                Case TrxAction.Begin
                    operation = 1019
                    _active(trxId) = True
                Case TrxAction.Commit
                    operation = btrOp.EndTransaction
                    _active(trxId) = False
                Case TrxAction.Abort
                    operation = btrOp.AbortTransaction
                    _active(trxId) = False
            End Select
            Dim dataLength As UInteger = 0
            ' The data buffer is passed with a length of 0, and the native status is returned
            ' unchanged.
            status = BtrieveNative.BTRCALLID(operation, dataBuf, IntPtr.Zero, dataLength, IntPtr.Zero, 0, 0, keyBuf)
            result = status
        End If
        Return result
    End Function

    ''' <summary>
    ''' Maps each listed id to one group bit and tests that bit against _trxFlags. For example, with
    ''' flags 6, eTrx220 (bit 2) is enabled and eTrx034 (bit 1) is not. Ids in no group keep a mask
    ''' of 0 and are never enabled.
    ''' </summary>
    Protected Shared Function IsTrxEnabled(ByVal trxId As TransactionIds) As Boolean
        Dim mask As Long
        Select Case trxId
            Case TransactionIds.eTrx034, TransactionIds.eTrx052, TransactionIds.eTrx121, _
                 TransactionIds.eTrx122, TransactionIds.eTrx125
                mask = 1
            Case TransactionIds.eTrx220, TransactionIds.eTrx221, TransactionIds.eTrx222, _
                 TransactionIds.eTrx223, TransactionIds.eTrx251, TransactionIds.eTrx252, _
                 TransactionIds.eTrxAddNewCustomer
                mask = 2
            Case TransactionIds.eTrx320, TransactionIds.eTrx321, TransactionIds.eTrx322, _
                 TransactionIds.eTrx323, TransactionIds.eTrx351, TransactionIds.eTrx352, _
                 TransactionIds.eTrx364, TransactionIds.eTrxAddNewSupplier
                mask = 4
            Case TransactionIds.eTrx420, TransactionIds.eTrx421, TransactionIds.eTrx422, _
                 TransactionIds.eTrx423, TransactionIds.eTrxAddNewStockOBal
                mask = 8
            Case TransactionIds.eTrx521, TransactionIds.eTrx522, TransactionIds.eTrx582
                mask = 16
            Case TransactionIds.eTrx614, TransactionIds.eTrx625Print, TransactionIds.eTrx625Post
                mask = 32
            Case TransactionIds.eTrxAssetDepreciation, TransactionIds.eTrxConsolidation, _
                 TransactionIds.eTrxMoneyAdjustment, TransactionIds.eTrxPacioliClientDataChange
                mask = 128
        End Select
        Return (mask And _trxFlags) <> 0
    End Function
End Class
