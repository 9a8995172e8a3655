Option Explicit On
Option Strict On

''' <summary>
''' Carries the IMTAWEXPL fields, lLastError included, without table operations.
''' </summary>
Public Interface IMTAWEXPLRecord

    ' Properties

    Property sUniqueID() As String
    Property lStatusCode() As Integer
    Property sType() As String
    Property lOrderNumber() As Integer
    ''' <summary>
    ''' Flags are Short. Under Option Strict, a Boolean needs an explicit conversion, and
    ''' CShort(True) gives -1, not 1.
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
    ''' Dates such as dLetterDate and dExpiryDate are held as Double rather than Date, so
    ''' implementers and callers must convert them to calendar dates themselves.
    ''' </summary>
    Property dLetterDate() As Double
    Property lProductType() As Integer
    Property dExpiryDate() As Double
    ''' <summary>
    ''' bIsMultiUser and bIsMultiCompany are Short despite their b prefix, so setting them from a
    ''' Boolean needs the same explicit conversion as PrintLetterFlag.
    ''' </summary>
    Property bIsMultiUser() As Short
    Property bIsMultiCompany() As Short
    Property lRenewalYear() As Integer
    ''' <summary>
    ''' Net and total amounts are Decimal, so sums and differences of them avoid binary
    ''' floating-point rounding.
    ''' </summary>
    Property cNetAmount() As Decimal
    Property cTotAmount() As Decimal
    ''' <summary>
    ''' All eleven numbered flags and bCompleteFlag are Short, so a test against 1 misses a value
    ''' set from CShort(True).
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
    Property lLastError() As Integer


    ''' <summary>
    ''' Clone returns the interface type, so callers can duplicate a record without naming its
    ''' implementing class.
    ''' </summary>
    Function Clone() As IMTAWEXPLRecord
End Interface
