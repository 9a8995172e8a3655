''' <summary>
''' IMTWTRAD Record Class Interface
''' </summary>
Public Interface IMTWTRADRecord

    Property sRetDate() As String
    Property iRetPage() As Short
    Property iRetLine() As Short
    Property sBranch() As String
    ''' <summary>
    ''' AdIndicator sits where sAD is in IMTWTRAD. In the same way, Amount, ForeignAmount,
    ''' EmuAmount, GoodsMovementReference and ChangedBy take the places of cAmt, cFAmt, cEMUAmt,
    ''' sGMV and sChgWho, with matching types.
    ''' </summary>
    Property AdIndicator() As String
    Property sCode() As String
    Property sPeriod() As String
    Property iOrdLine() As Short
    Property lOrdNum() As Integer
    Property lBatch() As Integer
    Property lIntraKey() As Integer
    Property sISCommCode() As String
    Property sCurCode() As String
    Property sCurSource() As String
    Property sngRate() As Single
    Property Amount() As Decimal
    Property ForeignAmount() As Decimal
    Property cReval() As Decimal
    Property EmuAmount() As Decimal
    Property sngEMURate() As Single
    Property sDelTerms() As String
    Property sTrxType1() As String
    Property lNetMass() As Integer
    Property lISSuppUnits() As Integer
    Property sTrxType2() As String
    Property sDestination() As String
    Property sMode() As String
    Property sOrigin() As String
    Property lNoConsign() As Integer
    Property sTradRef() As String
    Property sDesc() As String
    Property sInclSSD() As String
    Property sngQty() As Single
    Property GoodsMovementReference() As String
    Property dGMVDate() As Integer
    Property dInvDate() As Integer
    Property dChgDate() As Integer
    Property ChangedBy() As String
    Property sUnused() As String

    ''' <summary>
    ''' Unlike IMTWSLINRecord, this interface declares no RecSize; Clone is its only method,
    ''' returning this record interface.
    ''' </summary>
    Function Clone() As IMTWTRADRecord

End Interface
