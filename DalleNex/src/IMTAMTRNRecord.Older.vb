' Exposes a transaction row's eleven fields as a data-only contract, with a Clone typed to this
' record interface and no table operations.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAMTRNRecord

#Region " Properties "

    Property sCode() As String

    Property sGroup() As String

    Property sSummary() As String

    Property lId() As Integer

    Property dDate() As Integer

    Property sDesc() As String

    Property cCost1() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property cCost2() As <MarshalAs(UnmanagedType.Currency)> Decimal

    Property sWho() As String

    Property dChgDate() As Integer

    Property sUnused() As String

#End Region

#Region " Methods "

    ''' <summary>
    ''' Clone is typed to IMTAMTRNRecord rather than to the table interface IMTAMTRN.
    ''' </summary>
    Function Clone() As IMTAMTRNRecord

#End Region

End Interface
