' Repeats the five IMTASLTOP fields as a record-only contract whose one method, Clone, returns an
' IMTASLTOPRecord.
Imports System
Imports Btrieve

Public Interface IMTASLTOPRecord

#Region " Properties "

    Property sSLCode() As String
    Property cOSBal() As Decimal
    Property cYTDSales() As Decimal
    Property cLifetimeSales() As Decimal
    Property sUnused() As String
#End Region

#Region " Methods "

    Function Clone() As IMTASLTOPRecord

#End Region

End Interface
