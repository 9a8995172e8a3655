''' <summary>
''' Declares the same eight fields as IMTACISST as a bare record, with no table operations, and a
''' Clone typed to IMTACISSTRecord.
''' </summary>
Public Interface IMTACISSTRecord
    Property lUniqueID As Integer
    Property lCISSSID As Integer
    Property lNamID As Integer
    Property iTaxYear As Short
    Property iTaxMonth As Short
    Property cTotal As Decimal
    Property cWithheld As Decimal
    Property cPaid As Decimal
    Function Clone() As IMTACISSTRecord
End Interface
