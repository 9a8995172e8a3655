' Gives the summary record's fields as a data-only contract with a typed Clone, leaving out every
' table operation.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAMSUMRecord

#Region " Properties "

    Property sSummary() As String

    Property sDesc() As String

    Property lOrders() As Integer

    Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sClosed() As String

    Property sReport() As String

    Property sIncBBF() As String

    Property sRunBal() As String

    ''' <summary>
    ''' sUnused is declared like any other field and must still be implemented.
    ''' </summary>
    Property sUnused() As String

    Property sNotes() As String

    ''' <summary>
    ''' The Fin grids take two Integer indexes, and no order grid is declared alongside them.
    ''' </summary>
    Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sRecalc() As String

    Property lYTDFinOrders() As Integer

    Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property lGroups() As Integer

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns IMTAMSUMRecord, not the table interface.
    ''' </summary>
    Function Clone() As IMTAMSUMRecord

#End Region

End Interface
