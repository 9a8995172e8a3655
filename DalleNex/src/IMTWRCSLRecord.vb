''' <summary>
''' IMTWRCSL Record Class Interface
''' </summary>
Public Interface IMTWRCSLRecord

    ''' <summary>
    ''' These fields match IReconcileTable in name, type and order. Clone returns this record
    ''' type.
    ''' </summary>
    Property sVATNo() As String
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property cRCSLAmt() As Decimal
    Property iPerNo() As Short

    Function Clone() As IMTWRCSLRecord

End Interface 'IMTWRCSLRecord 
