' Describes a single group record as data only. It carries the same field properties as the group
' table interface, without any open, search or write members, and adds a Clone that returns this
' record type. Option Strict On here rules out late binding and implicit narrowing.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAMGRPRecord

#Region " Properties "

    Property sGroup() As String

    Property sSummary() As String

    Property sDesc() As String

    Property dEntered() As Integer

    Property dFirstSale() As Integer

    Property dLastSale() As Integer

    Property lOrders() As Integer

    Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal

    ''' <summary>
    ''' cCostAmts is indexed by one Integer, while the four Fin properties below are indexed by two.
    ''' All money fields marshal as unmanaged Currency, limited to four decimal places.
    ''' </summary>
    Property cCostAmts(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sClosed() As String

    Property sReport() As String

    Property sIncBBF() As String

    Property sRunBal() As String

    Property sCalYr() As String

    Property sNotes() As String

    Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer

    Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sRecalc() As String

    Property lYTDFinOrders() As Integer

    Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property lCodes() As Integer

#End Region

#Region " Methods "

    ''' <summary>
    ''' Clone returns IMTAMGRPRecord, so a record copy can be taken without holding a table object.
    ''' </summary>
    Function Clone() As IMTAMGRPRecord

#End Region

End Interface
