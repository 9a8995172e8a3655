''' <summary>
''' Declares ISalesOrderLineTable's fourteen fields with matching names and types, plus Clone. The
''' quantities are Single and both dates are Integer, and no table operations are declared.
''' </summary>
Public Interface IMTW541Record

    Function Clone() As IMTW541Record
    Property lSONum() As Integer
    Property sCCode() As String
    Property sName() As String
    Property sPCode() As String
    Property dSODate() As Integer
    Property sSODesc() As String
    Property sngQty() As Single
    Property sCustOrd() As String
    Property sngBOQty() As Single
    Property sngShipQty() As Single
    Property sngInvdQty() As Single
    Property sDesc() As String
    Property dDateSent() As Integer
    Property lBatch() As Integer

End Interface
