''' <summary>
''' Holds the IMTAMCOD row values apart from any open table, with the same names, types and
''' marshalling, so a row can be kept or passed on without key, find or write members. The scalar
''' figures, the four grids indexed by x and y, and the year-to-date values are all declared as
''' read-write properties, and Clone returns another IMTAMCODRecord.
''' </summary>
Public Interface IMTAMCODRecord

    Property sCode As String
    Property sGroup As String
    Property sSummary As String
    Property sDesc As String
    Property dEntered As Integer
    Property dFirstSale As Integer
    Property dLastSale As Integer
    Property lOrders As Integer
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
    ''' The grid properties take two Integer indexes, x then y, and the accepted ranges are fixed by
    ''' whatever class implements this interface; three of the four grids are Currency-marshalled.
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
    Function Clone() As IMTAMCODRecord

End Interface
