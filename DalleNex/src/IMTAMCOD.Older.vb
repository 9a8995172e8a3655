''' <summary>
''' Declares the contract for a table object whose row carries a code with its group and summary, a
''' description, several other strings, order, sales and cost figures, two-dimensional grids of such
''' figures, and year-to-date totals. Three keys nest from narrow to broad: key 0 is sCode alone,
''' key 1 puts sGroup before sCode, and key 2 puts sSummary before both. Each key has a numbered
''' search sub, a named twin and a PopulateKey sub. The Find functions take only an optional lock
''' defaulting to btrLock.None, so they depend on the key state those subs leave.
''' </summary>
Public Interface IMTAMCOD

    Property sCode As String
    Property sGroup As String
    Property sSummary As String
    Property sDesc As String
    Property dEntered As Integer
    Property dFirstSale As Integer
    Property dLastSale As Integer
    Property lOrders As Integer
    ''' <summary>
    ''' cNetSales, cNetCosts, cFixCosts and each other Currency-marshalled Decimal here pass to
    ''' unmanaged code as an eight-byte scaled integer with four decimal places.
    ''' </summary>
    Property cNetSales As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cNetCosts As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cFixCosts As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property sClosed As String
    Property sReport As String
    Property sIncBBF As String
    Property sRunBal As String
    Property sCalYr As String
    Property sNotes As String
    ''' <summary>
    ''' lFinOrders and the three currency grids below are indexed by x and y, and their bounds are
    ''' set by the implementing class. Nothing in this interface ties them to the single lOrders,
    ''' cNetSales or year-to-date values.
    ''' </summary>
    Property lFinOrders( ByVal x As Integer,  ByVal y As Integer) As Integer
    Property cFinSales( ByVal x As Integer,  ByVal y As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cFinCosts( ByVal x As Integer,  ByVal y As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cFinFixed( ByVal x As Integer,  ByVal y As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property lYTDFinOrders As Integer
    Property cYTDFinSales As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cYTDFinCosts As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cYTDFinFixed As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property lActivityType As Integer
    Property sMediaCode As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAMCOD
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' The transaction id uses DalleNex.eTrxIDs and defaults to eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0( ByVal sCode As String)
    Sub SearchByCode( ByVal sCode As String)
    Sub PopulateKey0()
    Sub SearchByKey1( ByVal sGroup As String,  ByVal sCode As String)
    Sub SearchByGroupCode( ByVal sGroup As String,  ByVal sCode As String)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 holds sSummary, sGroup and sCode in that order, and its named twin
    ''' SearchBySummaryGroupCode takes the same three parameters in the same order.
    ''' </summary>
    Sub SearchByKey2( ByVal sSummary As String,  ByVal sGroup As String,  ByVal sCode As String)
    Sub SearchBySummaryGroupCode( ByVal sSummary As String,  ByVal sGroup As String,  ByVal sCode As String)
    Sub PopulateKey2()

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
    Function InsertFromSimilarTable( ByVal Table As MTAMCOD) As Boolean
    Function Zap() As Boolean

End Interface
