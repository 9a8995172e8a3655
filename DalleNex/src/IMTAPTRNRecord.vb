Option Strict On

''' <summary>
''' Field-only view of a card transaction row. dtTrxDateTime is a Double, not a DateTime, so it
''' needs an explicit conversion before any date arithmetic.
''' </summary>
Public Interface IMTAPTRNRecord

    '***
    '*     Interface:        IMTAPTRNRecord
    '*     FileName:         MTAPTRN
    '*     Description:      Card Payment Transaction Data
    '***

    '*** Unique ID
    Property lUniqueID() As Integer

    '*** Batch
    Property lBatch() As Integer

    '*** Result Code
    Property lResultCode() As Integer

    '*** Card No
    Property sCardNo() As String

    '*** Card Type
    Property sCardType() As String

    '*** Vendor Tx GUID
    Property sVendorTrxGUID() As String

    '*** Auth Code
    Property sAuthCode() As String

    '*** Status
    Property sStatus() As String

    '*** Transaction Date Time
    Property dtTrxDateTime() As Double

    '*** Workstation ID
    Property sWorkstationID() As String

    '*** User Code
    Property sUserCode() As String

    '*** Protx Tx GUID
    Property sProtxTrxGUID() As String

    '** End of Fields. **

    Function Clone() As IMTAPTRNRecord

End Interface
