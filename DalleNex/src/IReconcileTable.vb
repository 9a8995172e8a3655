' Declares a table object whose five properties match IMTWRCSLRecord in name, type and order: a
' VAT number string, an Integer batch date, an Integer batch, a Decimal amount and a Short period
' number. Key 0 is the batch alone, and key 1 is the VAT number followed by the batch date. Each
' key has a named twin and a parameterless PopulateKey. The rest follows the other table
' interfaces: Open and Close, Boolean Find and maintenance methods, and GetLastError.
Imports System.Runtime.InteropServices

''' <summary>
''' IReconcileTable Data Table Class Interface
''' </summary>
Public Interface IReconcileTable

    Property sVATNo() As String
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property cRCSLAmt() As Decimal
    Property iPerNo() As Short

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IReconcileTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '*** Search Methods By Defined Summary (Keys) from the Btrieve Table Configuration File ***
    Sub SearchByKey0(ByVal lBatch As Integer)
    ''' <summary>
    ''' Same single Integer as SearchByKey0; key 0 has the fewest fields of any key in these table
    ''' interfaces.
    ''' </summary>
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sVATNo As String, ByVal dBatchDate As Integer)
    ''' <summary>
    ''' Two parameters, the String sVATNo then the Integer dBatchDate, exactly as in SearchByKey1.
    ''' </summary>
    Sub SearchByVATNoBatchDate(ByVal sVATNo As String, ByVal dBatchDate As Integer)
    Sub PopulateKey1()

    '*** Find Methods for Data Tables not Related to Btrieve ***
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    '*** Data Maintenance ***
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete ReconcileTable class rather than IReconcileTable or an IMTWRCSL type.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As ReconcileTable) As Boolean
    Function Zap() As Boolean

End Interface 'IReconcileTable 
