''' <summary>
''' Describes one record's fields as properties, with an indexed sAddr, plus RecSize and a Clone
''' that returns this same interface.
''' </summary>
Public Interface IMTADELRecord
    Property sSLCode() As String
    Property sDCode() As String
    Property sName() As String
    ''' <summary>
    ''' sAddr takes an Integer index on each get and set, and the signature puts no bound on it.
    ''' </summary>
    Property sAddr(ByVal x As Integer) As String
    Property sPostCode() As String
    Property sCountry() As String
    Property sContact() As String
    Property sEMail() As String
    Property Telephone() As String
    Property Fax() As String
    Property sECCode() As String
    Property dFirstUsed() As Integer
    Property dLastUsed() As Integer
    Property lTimesUsed() As Integer
    Property sType() As String
    Property lUniqueID() As Integer

    Function RecSize() As Integer
    Function Clone() As IMTADELRecord
End Interface
