''' <summary>
''' Declares the contract for a table object whose row holds a tax year, five indexed currency
''' properties and a single-precision percentage. Only one key is declared: key 0 on lTaxYear alone.
''' It is reached through SearchByKey0, its named twin SearchByTaxYear, and PopulateKey0. The Find
''' functions carry no key values, just an optional lock that defaults to btrLock.None, so they
''' depend on the key state left by an earlier search or populate call. The open, close, insert,
''' update and zap calls follow the same shape as the other table interfaces here.
''' </summary>
Public Interface IMTAIR35S

    Property lTaxYear As Integer
    ''' <summary>
    ''' Each of these values is a parameterized property indexed by x, and the range of x it accepts
    ''' is set by the implementing class. When marshalled as Currency, each element carries four
    ''' decimal places.
    ''' </summary>
    Property cQualIncNet( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cQualIncPaid( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cAllowExpNet( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cAllowExpVAT( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cAllowExpPaid( ByVal x As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property sngAllowPerc As Single
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAIR35S
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0( ByVal lTaxYear As Integer)
    Sub SearchByTaxYear( ByVal lTaxYear As Integer)
    Sub PopulateKey0()

    Function FindExact( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindLessOrEqual( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindLessThan( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindLast( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindPrevious( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindNext( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindFirst( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindNearest( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable( ByVal Table As MTAIR35S) As Boolean
    Function Zap() As Boolean

End Interface
