''' <summary>
''' Carries the same nine fields, with the same names and types, as the properties of IMTADISC,
''' without any table operations; Clone returns this record interface.
''' </summary>
Public Interface IMTADISCRecord
    Property lBatch() As Integer
    Property sSource() As String
    Property sDiscType() As String
    Property cDiscAblAmt() As Decimal
    Property cDiscAmt() As Decimal
    Property sngDiscPerc() As Single
    Property dDiscDue() As Integer
    Property iDiscDays() As Short
    Property dApprovedOn(x As Integer) As Integer

    Function Clone() As IMTADISCRecord
End Interface
