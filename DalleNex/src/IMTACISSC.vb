''' <summary>
''' Members of the CIS subcontractor table (MTACISSC), as the class that implements it declares them
''' (MTACISSC.vb).
''' </summary>
Public Interface IMTACISSC
    ''' <summary>
    ''' The single field behind key 0. SearchByKey0 and SearchByNamID both take an Integer of this
    ''' type.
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
    ''' <summary>
    ''' Typed Integer rather than Date, as are dPre07ValidFrom and dPre07ValidTo, so dates cross
    ''' this contract as integers.
    ''' </summary>
    Property dLastVerified() As Integer
    ''' <summary>
    ''' The leading field of key 2, placed ahead of sPLCode, so SearchByKey2 and
    ''' SearchByVerificationStatusPLCode take the status first and the code second.
    ''' </summary>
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
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISSC
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. FileName defaults to an empty string, OpenMode to btrOpen.Normal
    ''' and TrxID to TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Each key has two search members with the same parameters in the same order, one named by key
    ''' number and one by field names. Each key also has a PopulateKey member that takes no
    ''' parameters.
    ''' </summary>
    Sub SearchByKey0(ByVal lNamID As Integer)
    Sub SearchByNamID(ByVal lNamID As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sPLCode As String)
    Sub SearchByPLCode(ByVal sPLCode As String)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sVerificationStatus As String, ByVal sPLCode As String)
    Sub SearchByVerificationStatusPLCode(ByVal sVerificationStatus As String, ByVal sPLCode As String)
    Sub PopulateKey2()
    ''' <summary>
    ''' Every find takes an optional lock type that defaults to btrLock.None and returns only a
    ''' Boolean. GetLastError is the member here that returns a numeric code.
    ''' </summary>
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Typed as the concrete MTACISSC class, not IMTACISSC, so another implementation of the
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTACISSC) As Boolean
    Function Zap() As Boolean
End Interface
