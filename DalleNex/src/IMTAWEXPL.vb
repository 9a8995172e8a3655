' Declares the contract for a table object whose records carry a unique ID, a status, order and
' letter numbers, and customer and address fields. They also hold product and expiry details, two
' amounts, eleven numbered flags, a completion flag and a last error. Four keys are declared, each
' as a numbered search, a named search with the same parameter and a parameterless PopulateKey.
' The usual order is Open, set a key, a Find command, then Insert, Update or Zap, then Close.
Option Explicit On
Option Strict On

Public Interface IMTAWEXPL

    ' Properties

    Property sUniqueID() As String
    Property lStatusCode() As Integer
    Property sType() As String
    Property lOrderNumber() As Integer
    ''' <summary>
    ''' PrintLetterFlag and every b-prefixed flag below are Shorts, not Booleans, so they hold
    ''' numeric values.
    ''' </summary>
    Property PrintLetterFlag() As Short
    Property lLetter() As Integer
    Property sCustomerCode() As String
    Property sUserName() As String
    Property sCompanyName() As String
    Property sAddress1() As String
    Property sAddress2() As String
    Property sAddress3() As String
    Property sAddress4() As String
    Property sPostCode() As String
    Property sCountry() As String
    Property lSerialNumber() As Integer
    Property lLevel() As Integer
    ''' <summary>
    ''' dLetterDate and dExpiryDate are Doubles here, unlike the Integer dates used in several other
    ''' table contracts.
    ''' </summary>
    Property dLetterDate() As Double
    Property lProductType() As Integer
    Property dExpiryDate() As Double
    Property bIsMultiUser() As Short
    Property bIsMultiCompany() As Short
    Property lRenewalYear() As Integer
    Property cNetAmount() As Decimal
    Property cTotAmount() As Decimal
    ''' <summary>
    ''' bFlag1 to bFlag11 are eleven separate properties, not one indexed property like cVATAmt in
    ''' IMTAVAT.
    ''' </summary>
    Property bFlag1() As Short
    Property bFlag2() As Short
    Property bFlag3() As Short
    Property bFlag4() As Short
    Property bFlag5() As Short
    Property bFlag6() As Short
    Property bFlag7() As Short
    Property bFlag8() As Short
    Property bFlag9() As Short
    Property bFlag10() As Short
    Property bFlag11() As Short
    Property bCompleteFlag() As Short
    ''' <summary>
    ''' lLastError is a record field that also forms key 2. It is separate from the GetLastError
    ''' function below, which takes no arguments.
    ''' </summary>
    Property lLastError() As Integer


    ' File Specific Methods
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAWEXPL
    Function CRC() As Integer

    ' Main Engine Methods
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. The defaults are an empty FileName, btrOpen.Normal and
    ''' TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Start Of Search Routines

    Overloads Sub SearchByKey0(ByVal sUniqueID As String)
    ''' <summary>
    ''' Key 0 is the String unique ID alone.
    ''' </summary>
    Overloads Sub SearchByUniqueID(ByVal sUniqueID As String)
    Overloads Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 searches by the Short bCompleteFlag alone, and key 2 by lLastError alone.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal bCompleteFlag As Short)
    Overloads Sub SearchByCompleteFlag(ByVal bCompleteFlag As Short)
    Overloads Sub PopulateKey1()

    Overloads Sub SearchByKey2(ByVal lLastError As Integer)
    Overloads Sub SearchByLastError(ByVal lLastError As Integer)
    Overloads Sub PopulateKey2()

    ''' <summary>
    ''' Key 3 is the customer code alone.
    ''' </summary>
    Overloads Sub SearchByKey3(ByVal sCustomerCode As String)
    Overloads Sub SearchByCustomerCode(ByVal sCustomerCode As String)
    Overloads Sub PopulateKey3()

    ' Start of Find Commands
    Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean

    ' Put Commands
    Function Update() As Boolean
    Function Insert() As Boolean

    ' Table Specific Functionality (From SQL Connected Version)
    Function InsertFromSimilarTable(ByVal Table As MTAWEXPL) As Boolean

    ' Delete Commands
    Function Zap() As Boolean

End Interface
