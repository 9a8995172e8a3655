''' <summary>
''' Holds IMTAFART's seven fields in the same order, with JournalAmount in the place of cJnlAMT,
''' plus Clone.
''' </summary>
Public Interface IMTAFARTRecord
    Property lUniqueID() As Integer
    Property lAssetID() As Integer
    Property sJnlDesc() As String
    Property lBatch() As Integer
    Property JournalAmount() As Decimal
    Property dBatchDate() As Integer
    Property lJnlType() As Integer

    Function Clone() As IMTAFARTRecord
End Interface
