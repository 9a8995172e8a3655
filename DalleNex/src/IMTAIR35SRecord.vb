''' <summary>
''' Mirrors the row properties of IMTAIR35S, including the five x-indexed currency properties and
''' sngAllowPerc, with none of the table or key operations. It lets a row's values be held on their
''' own, and Clone yields another IMTAIR35SRecord rather than a table object.
''' </summary>
Public Interface IMTAIR35SRecord

    Property lTaxYear As Integer
    Property cQualIncNet( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cQualIncPaid( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cAllowExpNet( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cAllowExpVAT( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cAllowExpPaid( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property sngAllowPerc As Single
    Function Clone() As IMTAIR35SRecord

End Interface
