''' <summary>
''' Members of the CIS subcontractor record (MTACISSC), as the class that implements it declares
''' them (CisContractorRecord.vb).
''' </summary>
Public Interface IMTACISSCRecord
    ''' <summary>
    ''' The record declares the same 24 fields, in the same order and with the same types, as
    ''' IMTACISSC, but none of its table members.
    ''' </summary>
    Property lNamID() As Integer
    Property sPLCode() As String
    Property sBusType() As String
    Property sUseLegalName() As String
    Property sTradingName() As String
    Property sLegalName() As String
    Property sForename() As String
    Property sMiddlename() As String
    Property sSurname() As String
    Property sNINO() As String
    Property sUTR() As String
    Property sCoRegNo() As String
    Property dLastVerified() As Integer
    Property sVerificationStatus() As String
    Property sVerificationRef() As String
    Property sPaymentFrequency() As String
    Property sPartnershipUTR() As String
    Property sPartnershipName() As String
    Property sPre07Type() As String
    Property sPre07CardOrCert() As String
    Property sPre07Reference() As String
    Property dPre07ValidFrom() As Integer
    Property dPre07ValidTo() As Integer
    Property sUnused() As String

    ''' <summary>
    ''' Returns IMTACISSCRecord, not IMTACISSC, so a clone is usable only through these record
    ''' members.
    ''' </summary>
    Function Clone() As IMTACISSCRecord
End Interface
