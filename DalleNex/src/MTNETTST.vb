' Wraps the sales-order table and its current record, exposing the order's header fields through
' IMTNETTST: customer, invoice and shipping details, terms and discounts, cash-with-order payment
' data, and order totals. Each property reads or writes _dataRecord, sometimes under a different
' member name, while file, search and write calls go to ORM. Eleven keys, numbered 0 to 10, each
' have a SearchByKeyN method, a named alias making the identical table call, and a PopulateKeyN
' method that takes no values. The Find methods take only a lock type, leaving key values to those
' methods. After every Find and insert, the table's record is read again and cast to
' SalesOrderRecord, so the properties follow the row just reached.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Public Class MTNETTST
    Implements IMTNETTST
    ''' <summary>
    ''' Table object for every file, search and write call. It is assigned only in the constructor
    ''' and never replaced.
    ''' </summary>
    Private ORM As SalesOrderTable
    ''' <summary>
    ''' Record behind every property. It is reassigned after each Find and after
    ''' InsertFromSimilarTable, so an earlier reference to it may no longer match the table's
    ''' current row.
    ''' </summary>
    Friend _dataRecord As SalesOrderRecord

    ''' <summary>
    ''' Creates the table and casts its record to SalesOrderRecord before any Open. If the cast or
    ''' the construction throws, the Catch rethrows, so the caller sees the failure and receives no
    ''' instance.
    ''' </summary>
    Public Sub New()
        Try
            Me.ORM = New SalesOrderTable
            Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Customer code. It is the whole of key 0, the first part of key 6 and the second part of key
    ''' 8.
    ''' </summary>
    Property sCCode As String _
        Implements IMTNETTST.sCCode
        Get
            Return Me._dataRecord.sCCode
        End Get
        Set(value As String)
            Me._dataRecord.sCCode = value
        End Set
    End Property

    ''' <summary>
    ''' Invoiced flag. It is the second part of key 1 and the first part of keys 8, 9 and 10, so its
    ''' value decides which group of orders those keys walk.
    ''' </summary>
    Property sInvoiced As String Implements IMTNETTST.sInvoiced
        Get
            Return _dataRecord.sInvoiced
        End Get
        Set(ByVal value As String)
            _dataRecord.sInvoiced = value
        End Set
    End Property

    Property sType As String Implements IMTNETTST.sType
        Get
            Return _dataRecord.sType
        End Get
        Set(ByVal value As String)
            _dataRecord.sType = value
        End Set
    End Property

    ''' <summary>
    ''' Sales order number. It is the whole of key 2 and the last part of keys 1, 6 and 10.
    ''' </summary>
    Property lSONum As Integer Implements IMTNETTST.lSONum
        Get
            Return _dataRecord.lSONum
        End Get
        Set(ByVal value As Integer)
            _dataRecord.lSONum = value
        End Set
    End Property

    ''' <summary>
    ''' Order date, held as an Integer like the other date fields here except dPostDateTime. Key 7
    ''' searches on it.
    ''' </summary>
    Property dSODate As Integer Implements IMTNETTST.dSODate
        Get
            Return _dataRecord.dSODate
        End Get
        Set(ByVal value As Integer)
            _dataRecord.dSODate = value
        End Set
    End Property

    Property lLastInvNum As Integer Implements IMTNETTST.lLastInvNum
        Get
            Return _dataRecord.lLastInvNum
        End Get
        Set(ByVal value As Integer)
            _dataRecord.lLastInvNum = value
        End Set
    End Property

    Property dLstInv As Integer Implements IMTNETTST.dLstInv
        Get
            Return _dataRecord.dLstInv
        End Get
        Set(ByVal value As Integer)
            _dataRecord.dLstInv = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as dLstShp but stored in the record's LastShipDate member.
    ''' </summary>
    Property dLstShp As Integer Implements IMTNETTST.dLstShp
        Get
            Return _dataRecord.LastShipDate
        End Get
        Set(ByVal value As Integer)
            _dataRecord.LastShipDate = value
        End Set
    End Property

    ''' <summary>
    ''' Expected ship date; key 4 searches on it.
    ''' </summary>
    Property dExpShp As Integer Implements IMTNETTST.dExpShp
        Get
            Return _dataRecord.dExpShp
        End Get
        Set(ByVal value As Integer)
            _dataRecord.dExpShp = value
        End Set
    End Property

    Property sInvName As String Implements IMTNETTST.sInvName
        Get
            Return _dataRecord.sInvName
        End Get
        Set(ByVal value As String)
            _dataRecord.sInvName = value
        End Set
    End Property

    'Get Address details from array
    Property sInvAddr(x As Integer) As String
        Get
            ' x goes straight to the record's sInvAddr indexer with no range check here, so its
            ' valid range is whatever that array allows. sShpAddr below works the same way for the
            ' shipping address.
            Return _dataRecord.sInvAddr(x)
        End Get
        Set(ByVal value As String)
            _dataRecord.sInvAddr(x) = value
        End Set
    End Property

    Property sInvPostCode As String Implements IMTNETTST.sInvPostCode
        Get
            Return _dataRecord.sInvPostCode
        End Get
        Set(ByVal value As String)
            _dataRecord.sInvPostCode = value
        End Set
    End Property

    Property sInvCountry As String Implements IMTNETTST.sInvCountry
        Get
            Return _dataRecord.sInvCountry
        End Get
        Set(ByVal value As String)
            _dataRecord.sInvCountry = value
        End Set
    End Property

    Property sInvContact As String Implements IMTNETTST.sInvContact
        Get
            Return _dataRecord.sInvContact
        End Get
        Set(ByVal value As String)
            _dataRecord.sInvContact = value
        End Set
    End Property

    Property sInvEmail As String Implements IMTNETTST.sInvEmail
        Get
            Return _dataRecord.sInvEmail
        End Get
        Set(ByVal value As String)
            _dataRecord.sInvEmail = value
        End Set
    End Property

    Property sInvECCode As String Implements IMTNETTST.sInvECCode
        Get
            Return _dataRecord.sInvECCode
        End Get
        Set(ByVal value As String)
            _dataRecord.sInvECCode = value
        End Set
    End Property

    Property sShpCode As String Implements IMTNETTST.sShpCode
        Get
            Return _dataRecord.sShpCode
        End Get
        Set(ByVal value As String)
            _dataRecord.sShpCode = value
        End Set
    End Property

    Property sShpName As String Implements IMTNETTST.sShpName
        Get
            Return _dataRecord.sShpName
        End Get
        Set(ByVal value As String)
            _dataRecord.sShpName = value
        End Set
    End Property

    Property sShpAddr(x As Integer) As String Implements IMTNETTST.sShpAddr
        Get
            Return _dataRecord.sShpAddr(x)
        End Get
        Set(ByVal value As String)
            _dataRecord.sShpAddr(x) = value
        End Set
    End Property

    Property sShpPostCode As String Implements IMTNETTST.sShpPostCode
        Get
            Return _dataRecord.sShpPostCode
        End Get
        Set(ByVal value As String)
            _dataRecord.sShpPostCode = value
        End Set
    End Property

    Property sShpCountry As String Implements IMTNETTST.sShpCountry
        Get
            Return _dataRecord.sShpCountry
        End Get
        Set(ByVal value As String)
            _dataRecord.sShpCountry = value
        End Set
    End Property

    Property sShpContact As String Implements IMTNETTST.sShpContact
        Get
            Return _dataRecord.sShpContact
        End Get
        Set(ByVal value As String)
            _dataRecord.sShpContact = value
        End Set
    End Property

    Property sShpEmail As String Implements IMTNETTST.sShpEmail
        Get
            Return _dataRecord.sShpEmail
        End Get
        Set(ByVal value As String)
            _dataRecord.sShpEmail = value
        End Set
    End Property

    Property sShpECCode As String Implements IMTNETTST.sShpECCode
        Get
            Return _dataRecord.sShpECCode
        End Get
        Set(ByVal value As String)
            _dataRecord.sShpECCode = value
        End Set
    End Property

    Property sEDITransaction As String Implements IMTNETTST.sEDITransaction
        Get
            Return _dataRecord.sEDITransaction
        End Get
        Set(ByVal value As String)
            _dataRecord.sEDITransaction = value
        End Set
    End Property

    Property sPayVAT As String Implements IMTNETTST.sPayVAT
        Get
            Return _dataRecord.sPayVAT
        End Get
        Set(ByVal value As String)
            _dataRecord.sPayVAT = value
        End Set
    End Property

    ''' <summary>
    ''' Terms in a Short; values beyond the Short range cannot be stored through this property.
    ''' </summary>
    Property iTerms As Short Implements IMTNETTST.iTerms
        Get
            Return _dataRecord.iTerms
        End Get
        Set(ByVal value As Short)
            _dataRecord.iTerms = value
        End Set
    End Property

    Property sDesc As String Implements IMTNETTST.sDesc
        Get
            Return _dataRecord.sDesc
        End Get
        Set(ByVal value As String)
            _dataRecord.sDesc = value
        End Set
    End Property

    Property sCustOrd As String Implements IMTNETTST.sCustOrd
        Get
            Return _dataRecord.sCustOrd
        End Get
        Set(ByVal value As String)
            _dataRecord.sCustOrd = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as sChgWho but stored in the record's ChangedBy member.
    ''' </summary>
    Property sChgWho As String Implements IMTNETTST.sChgWho
        Get
            Return _dataRecord.ChangedBy
        End Get
        Set(ByVal value As String)
            _dataRecord.ChangedBy = value
        End Set
    End Property

    Property dChgDate As Integer Implements IMTNETTST.dChgDate
        Get
            Return _dataRecord.dChgDate
        End Get
        Set(ByVal value As Integer)
            _dataRecord.dChgDate = value
        End Set
    End Property

    ''' <summary>
    ''' Invoice number; key 3 searches on it.
    ''' </summary>
    Property lInvNum As Integer Implements IMTNETTST.lInvNum
        Get
            Return _dataRecord.lInvNum
        End Get
        Set(ByVal value As Integer)
            _dataRecord.lInvNum = value
        End Set
    End Property

    ''' <summary>
    ''' Discount percentage and sngOverallDisc are both Single. They are passed through without
    ''' rounding, so the caller owns any decimal places.
    ''' </summary>
    Property sngDiscPer As Single Implements IMTNETTST.sngDiscPer
        Get
            Return _dataRecord.sngDiscPer
        End Get
        Set(ByVal value As Single)
            _dataRecord.sngDiscPer = value
        End Set
    End Property

    Property iDiscDays As Short Implements IMTNETTST.iDiscDays
        Get
            Return _dataRecord.iDiscDays

        End Get
        Set(ByVal value As Short)
            _dataRecord.iDiscDays = value
        End Set
    End Property

    Property iCopies As Short Implements IMTNETTST.iCopies
        Get
            Return _dataRecord.iCopies
        End Get
        Set(ByVal value As Short)
            _dataRecord.iCopies = value
        End Set
    End Property

    Property cServAmt As Decimal Implements IMTNETTST.cServAmt
        Get
            Return _dataRecord.cServAmt
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.cServAmt = value
        End Set
    End Property

    Property sPrintOrder As String Implements IMTNETTST.sPrintOrder
        Get
            Return _dataRecord.sPrintOrder
        End Get
        Set(ByVal value As String)
            _dataRecord.sPrintOrder = value
        End Set
    End Property

    Property sISDelTerms As String Implements IMTNETTST.sISDelTerms
        Get
            Return _dataRecord.sISDelTerms
        End Get
        Set(ByVal value As String)
            _dataRecord.sISDelTerms = value
        End Set
    End Property

    Property iISDelMode As Short Implements IMTNETTST.iISDelMode
        Get
            Return _dataRecord.iISDelMode
        End Get
        Set(ByVal value As Short)
            _dataRecord.iISDelMode = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as sSlsp but stored in SalespersonCode. Key 9 pairs it with the invoiced flag.
    ''' </summary>
    Property sSlsp As String Implements IMTNETTST.sSlsp
        Get
            Return _dataRecord.SalespersonCode
        End Get
        Set(ByVal value As String)
            _dataRecord.SalespersonCode = value
        End Set
    End Property

    Property sUpdateStock As String Implements IMTNETTST.sUpdateStock
        Get
            Return _dataRecord.sUpdateStock
        End Get
        Set(ByVal value As String)
            _dataRecord.sUpdateStock = value
        End Set
    End Property

    Property sUserComplete As String Implements IMTNETTST.sUserComplete
        Get
            Return _dataRecord.sUserComplete
        End Get
        Set(ByVal value As String)
            _dataRecord.sUserComplete = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as sChgVAT but stored in the record's ChangedVat member.
    ''' </summary>
    Property sChgVAT As String Implements IMTNETTST.sChgVAT
        Get
            Return _dataRecord.ChangedVat
        End Get
        Set(ByVal value As String)
            _dataRecord.ChangedVat = value
        End Set
    End Property

    Property lEDIVersion As Integer Implements IMTNETTST.lEDIVersion
        Get
            Return _dataRecord.lEDIVersion
        End Get
        Set(ByVal value As Integer)
            _dataRecord.lEDIVersion = value
        End Set
    End Property

    ''' <summary>
    ''' The only Double date field here. The other dates are Integer, so values cannot be copied
    ''' between them without conversion.
    ''' </summary>
    Property dPostDateTime As Double Implements IMTNETTST.dPostDateTime
        Get
            Return _dataRecord.dPostDateTime
        End Get
        Set(ByVal value As Double)
            _dataRecord.dPostDateTime = value
        End Set
    End Property

    Property iCWOBank As Short Implements IMTNETTST.iCWOBank
        Get
            Return _dataRecord.iCWOBank
        End Get
        Set(ByVal value As Short)
            _dataRecord.iCWOBank = value
        End Set
    End Property

    Property sCWOPmtAction As String Implements IMTNETTST.sCWOPmtAction
        Get
            Return _dataRecord.sCWOPmtAction
        End Get
        Set(ByVal value As String)
            _dataRecord.sCWOPmtAction = value
        End Set
    End Property

    Property sCWOUnused As String Implements IMTNETTST.sCWOUnused
        Get
            Return _dataRecord.sCWOUnused
        End Get
        Set(ByVal value As String)
            _dataRecord.sCWOUnused = value
        End Set
    End Property

    Property dCWOPmtDate As Integer Implements IMTNETTST.dCWOPmtDate
        Get
            Return _dataRecord.dCWOPmtDate
        End Get
        Set(ByVal value As Integer)
            _dataRecord.dCWOPmtDate = value
        End Set
    End Property

    Property sCWORef As String Implements IMTNETTST.sCWORef
        Get
            Return _dataRecord.sCWORef
        End Get
        Set(ByVal value As String)
            _dataRecord.sCWORef = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as sCWOChqNo but stored in CwoChequeNumber.
    ''' </summary>
    Property sCWOChqNo As String Implements IMTNETTST.sCWOChqNo
        Get
            Return _dataRecord.CwoChequeNumber
        End Get
        Set(ByVal value As String)
            _dataRecord.CwoChequeNumber = value
        End Set
    End Property

    Property dCWOChqDate As Integer Implements IMTNETTST.dCWOChqDate
        Get
            Return _dataRecord.dCWOChqDate
        End Get
        Set(ByVal value As Integer)
            _dataRecord.dCWOChqDate = value
        End Set
    End Property

    Property sCWONote As String Implements IMTNETTST.sCWONote
        Get
            Return _dataRecord.sCWONote
        End Get
        Set(ByVal value As String)
            _dataRecord.sCWONote = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as cCWOPmtAmt but stored in CwoPaymentAmount. The cash-with-order amounts below are
    ''' separate Decimal fields, and no property derives one from another.
    ''' </summary>
    Property cCWOPmtAmt As Decimal Implements IMTNETTST.cCWOPmtAmt
        Get
            Return _dataRecord.CwoPaymentAmount
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.CwoPaymentAmount = value
        End Set
    End Property

    Property cCWOInvAmt As Decimal Implements IMTNETTST.cCWOInvAmt
        Get
            Return _dataRecord.cCWOInvAmt
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.cCWOInvAmt = value
        End Set
    End Property

    Property cCWOAllocDisc As Decimal Implements IMTNETTST.cCWOAllocDisc
        Get
            Return _dataRecord.cCWOAllocDisc
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.cCWOAllocDisc = value
        End Set
    End Property

    Property cCWOAllocCash As Decimal Implements IMTNETTST.cCWOAllocCash
        Get
            Return _dataRecord.cCWOAllocCash
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.cCWOAllocCash = value
        End Set
    End Property

    Property sSlip As String Implements IMTNETTST.sSlip
        Get
            Return _dataRecord.sSlip
        End Get
        Set(ByVal value As String)
            _dataRecord.sSlip = value
        End Set
    End Property

    ''' <summary>
    ''' Market code; key 5 searches on it.
    ''' </summary>
    Property sMarketCode As String Implements IMTNETTST.sMarketCode
        Get
            Return _dataRecord.sMarketCode
        End Get
        Set(ByVal value As String)
            _dataRecord.sMarketCode = value
        End Set
    End Property

    ''' <summary>
    ''' The order totals are stored values, not computed. Setting net, cost, service, discount or
    ''' VAT leaves the others unchanged.
    ''' </summary>
    Property cOrdNetAmt As Decimal Implements IMTNETTST.cOrdNetAmt
        Get
            Return _dataRecord.cOrdNetAmt
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.cOrdNetAmt = value
        End Set
    End Property

    Property cOrdCostAmt As Decimal Implements IMTNETTST.cOrdCostAmt
        Get
            Return _dataRecord.cOrdCostAmt
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.cOrdCostAmt = value
        End Set
    End Property

    Property cOrdServAmt As Decimal Implements IMTNETTST.cOrdServAmt
        Get
            Return _dataRecord.cOrdServAmt
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.cOrdServAmt = value
        End Set
    End Property

    Property cOrdSDiscAmt As Decimal Implements IMTNETTST.cOrdSDiscAmt
        Get
            Return _dataRecord.cOrdSDiscAmt
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.cOrdSDiscAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as cOrdVATAmt but stored in OrderVatAmount.
    ''' </summary>
    Property cOrdVATAmt As Decimal Implements IMTNETTST.cOrdVATAmt
        Get
            Return _dataRecord.OrderVatAmount
        End Get
        Set(ByVal value As Decimal)
            _dataRecord.OrderVatAmount = value
        End Set
    End Property

    ''' <summary>
    ''' Key type; it is the first part of key 1, ahead of the invoiced flag and the order number.
    ''' </summary>
    Property sKeyType As String Implements IMTNETTST.sKeyType
        Get
            Return _dataRecord.sKeyType
        End Get
        Set(ByVal value As String)
            _dataRecord.sKeyType = value
        End Set
    End Property

    Property sXMLInvoice As String Implements IMTNETTST.sXMLInvoice
        Get
            Return _dataRecord.sXMLInvoice
        End Get
        Set(ByVal value As String)
            _dataRecord.sXMLInvoice = value
        End Set
    End Property

    Property sInvType As String Implements IMTNETTST.sInvType
        Get
            Return _dataRecord.sInvType
        End Get
        Set(ByVal value As String)
            _dataRecord.sInvType = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as sIsIR35 but stored in the record's IsIr35 member.
    ''' </summary>
    Property sIsIR35 As String Implements IMTNETTST.sIsIR35
        Get
            Return _dataRecord.IsIr35
        End Get
        Set(ByVal value As String)
            _dataRecord.IsIr35 = value
        End Set
    End Property

    Property sDiscMethod As String Implements IMTNETTST.sDiscMethod
        Get
            Return _dataRecord.sDiscMethod
        End Get
        Set(ByVal value As String)
            _dataRecord.sDiscMethod = value
        End Set
    End Property

    Property sProjectCode As String Implements IMTNETTST.sProjectCode
        Get
            Return _dataRecord.sProjectCode
        End Get
        Set(ByVal value As String)
            _dataRecord.sProjectCode = value
        End Set
    End Property

    Property sngOverallDisc As Single Implements IMTNETTST.sngOverallDisc
        Get
            Return _dataRecord.sngOverallDisc
        End Get
        Set(ByVal value As Single)
            _dataRecord.sngOverallDisc = value
        End Set
    End Property

    Property sIsRetailOrder As String Implements IMTNETTST.sIsRetailOrder
        Get
            Return _dataRecord.sIsRetailOrder
        End Get
        Set(ByVal value As String)
            _dataRecord.sIsRetailOrder = value
        End Set
    End Property
    ''' <summary>
    ''' Compares the length the table reports with the position the current record returns. It is
    ''' true only when they are equal.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTNETTST.RecordLengthIsValid
        Return ORM.Length = _dataRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTNETTST.GetLastError
        Return ORM.GetLastError
    End Function

    ''' <summary>
    ''' Builds a new instance, with its own table and initial record, then copies this record's
    ''' buffer into it through CopyFrom. The clone is returned as IMTNETTST, so it must be cast back
    ''' to MTNETTST before it can be passed to InsertFromSimilarTable.
    ''' </summary>
    Public Function Clone() As IMTNETTST Implements IMTNETTST.Clone
        Dim obj As New MTNETTST

        obj._dataRecord._recordBuffer2.CopyFrom(Me._dataRecord._recordBuffer2)
        Return obj
    End Function

    Public Function CRC() As Integer Implements IMTNETTST.CRC
        ' Returns the record's buffer checksum, which RecordLength computes.
        CRC = _dataRecord.RecordLength()
    End Function

    Public ReadOnly Property TableName As String Implements IMTNETTST.TableName
        Get
            Return Me.ORM.TableName
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements IMTNETTST.Count
        Get
            Return Me.ORM.Count
        End Get
    End Property

    Public ReadOnly Property Length As Integer Implements IMTNETTST.Length
        Get
            Return Me.ORM.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTNETTST.ReIndex
        Return Me.ORM.ReIndex
    End Function

    ''' <summary>
    ''' Forwards all four arguments to OpenWithTransaction. With only DataPath given, it uses an
    ''' empty file name, btrOpen.Normal and TransactionIds.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTNETTST.Open
        Return Me.ORM.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTNETTST.Close
        Return Me.ORM.Close
    End Function

    ''' <summary>
    ''' Key 0: the customer code alone. SearchByCCode makes the identical call.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCCode As String) Implements IMTNETTST.SearchByKey0
        Me.ORM.SetCustomerKey(sCCode)
    End Sub

    Public Sub SearchByCCode(ByVal sCCode As String) Implements IMTNETTST.SearchByCCode
        Me.ORM.SetCustomerKey(sCCode)
    End Sub

    ''' <summary>
    ''' Each PopulateKeyN takes no values and leaves the building of key N to the matching table
    ''' method.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTNETTST.PopulateKey0
        Me.ORM.WriteCustomerKey()
    End Sub

    ''' <summary>
    ''' Key 1 takes three arguments in the order key type, invoiced flag, order number. The first
    ''' two are both String, so swapping them compiles but searches a different key; for example,
    ''' ("A", "Y", 100) and ("Y", "A", 100) differ.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTNETTST.SearchByKey1
        Me.ORM.SetOrderKey(sKeyType, sInvoiced, lSONum)
    End Sub

    Public Sub SearchByKeyTypeInvoicedSONum(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTNETTST.SearchByKeyTypeInvoicedSONum
        Me.ORM.SetOrderKey(sKeyType, sInvoiced, lSONum)
    End Sub

    Public Sub PopulateKey1() Implements IMTNETTST.PopulateKey1
        Me.ORM.WriteOrderKey()
    End Sub

    ''' <summary>
    ''' Key 2: the order number alone. SearchBySONum makes the same call.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lSONum As Integer) Implements IMTNETTST.SearchByKey2
        Me.ORM.SetSalesOrderKey(lSONum)
    End Sub

    Public Sub SearchBySONum(ByVal lSONum As Integer) Implements IMTNETTST.SearchBySONum
        Me.ORM.SetSalesOrderKey(lSONum)
    End Sub

    Public Sub PopulateKey2() Implements IMTNETTST.PopulateKey2
        Me.ORM.WriteSalesOrderKey()
    End Sub

    ''' <summary>
    ''' Key 3: the invoice number alone. SearchByInvNum makes the same call.
    ''' </summary>
    Public Sub SearchByKey3(ByVal lInvNum As Integer) Implements IMTNETTST.SearchByKey3
        Me.ORM.SetInvoiceKey(lInvNum)
    End Sub

    Public Sub SearchByInvNum(ByVal lInvNum As Integer) Implements IMTNETTST.SearchByInvNum
        Me.ORM.SetInvoiceKey(lInvNum)
    End Sub

    Public Sub PopulateKey3() Implements IMTNETTST.PopulateKey3
        Me.ORM.WriteInvoiceKey()
    End Sub

    ''' <summary>
    ''' Key 4: the expected ship date as an Integer. SearchByExpShp makes the same call.
    ''' </summary>
    Public Sub SearchByKey4(ByVal dExpShp As Integer) Implements IMTNETTST.SearchByKey4
        Me.ORM.SetExpectedShipKey(dExpShp)
    End Sub

    Public Sub SearchByExpShp(ByVal dExpShp As Integer) Implements IMTNETTST.SearchByExpShp
        Me.ORM.SetExpectedShipKey(dExpShp)
    End Sub

    Public Sub PopulateKey4() Implements IMTNETTST.PopulateKey4
        Me.ORM.WriteExpectedShipKey()
    End Sub

    ''' <summary>
    ''' Key 5: the market code alone. SearchByMarketCode makes the same call.
    ''' </summary>
    Public Sub SearchByKey5(ByVal sMarketCode As String) Implements IMTNETTST.SearchByKey5
        Me.ORM.SetMarketKey(sMarketCode)
    End Sub

    Public Sub SearchByMarketCode(ByVal sMarketCode As String) Implements IMTNETTST.SearchByMarketCode
        Me.ORM.SetMarketKey(sMarketCode)
    End Sub

    Public Sub PopulateKey5() Implements IMTNETTST.PopulateKey5
        Me.ORM.WriteMarketKey()
    End Sub

    ''' <summary>
    ''' Key 6 takes the customer code first, then the order number. SearchByCCodeSONum makes the
    ''' same call.
    ''' </summary>
    Public Sub SearchByKey6(ByVal sCCode As String, ByVal lSONum As Integer) Implements IMTNETTST.SearchByKey6
        Me.ORM.SetCustomerSalesOrderKey(sCCode, lSONum)
    End Sub

    Public Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer) Implements IMTNETTST.SearchByCCodeSONum
        Me.ORM.SetCustomerSalesOrderKey(sCCode, lSONum)
    End Sub

    Public Sub PopulateKey6() Implements IMTNETTST.PopulateKey6
        Me.ORM.WriteCustomerSalesOrderKey()
    End Sub

    ''' <summary>
    ''' Key 7: the order date as an Integer. SearchBySODate makes the same call.
    ''' </summary>
    Public Sub SearchByKey7(ByVal dSODate As Integer) Implements IMTNETTST.SearchByKey7
        Me.ORM.SetSalesOrderDateKey(dSODate)
    End Sub

    Public Sub SearchBySODate(ByVal dSODate As Integer) Implements IMTNETTST.SearchBySODate
        Me.ORM.SetSalesOrderDateKey(dSODate)
    End Sub

    Public Sub PopulateKey7() Implements IMTNETTST.PopulateKey7
        Me.ORM.WriteSalesOrderDateKey()
    End Sub

    ''' <summary>
    ''' Key 8 puts the invoiced flag before the customer code, the reverse of how the customer code
    ''' leads key 6. Both arguments are String, so passing them as (code, flag) compiles but
    ''' searches the wrong key.
    ''' </summary>
    Public Sub SearchByKey8(ByVal sInvoiced As String, ByVal sCCode As String) Implements IMTNETTST.SearchByKey8
        Me.ORM.SetInvoicedCustomerKey(sInvoiced, sCCode)
    End Sub

    Public Sub SearchByInvoicedCCode(ByVal sInvoiced As String, ByVal sCCode As String) Implements IMTNETTST.SearchByInvoicedCCode
        Me.ORM.SetInvoicedCustomerKey(sInvoiced, sCCode)
    End Sub

    Public Sub PopulateKey8() Implements IMTNETTST.PopulateKey8
        Me.ORM.WriteInvoicedCustomerKey()
    End Sub

    ''' <summary>
    ''' Key 9 takes the invoiced flag, then the salesperson code. Both are String, so their order
    ''' must match this signature.
    ''' </summary>
    Public Sub SearchByKey9(ByVal sInvoiced As String, ByVal sSlsp As String) Implements IMTNETTST.SearchByKey9
        Me.ORM.SetInvoicedSlspKey(sInvoiced, sSlsp)
    End Sub

    Public Sub SearchByInvoicedSlsp(ByVal sInvoiced As String, ByVal sSlsp As String) Implements IMTNETTST.SearchByInvoicedSlsp
        Me.ORM.SetInvoicedSlspKey(sInvoiced, sSlsp)
    End Sub

    Public Sub PopulateKey9() Implements IMTNETTST.PopulateKey9
        Me.ORM.WriteInvoicedSlspKey()
    End Sub

    ''' <summary>
    ''' Key 10 takes the invoiced flag, then the order number. SearchByInvoicedSONum makes the same
    ''' call.
    ''' </summary>
    Public Sub SearchByKey10(ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTNETTST.SearchByKey10
        Me.ORM.SetInvoicedSalesOrderKey(sInvoiced, lSONum)
    End Sub

    Public Sub SearchByInvoicedSONum(ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTNETTST.SearchByInvoicedSONum
        Me.ORM.SetInvoicedSalesOrderKey(sInvoiced, lSONum)
    End Sub

    Public Sub PopulateKey10() Implements IMTNETTST.PopulateKey10
        Me.ORM.WriteInvoicedSalesOrderKey()
    End Sub

    ''' <summary>
    ''' Every Find method below returns the table's Boolean and then re-reads and casts the record,
    ''' even when the search failed. If the record is not a SalesOrderRecord, the CType throws after
    ''' the search has run, and no Boolean is returned.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindLessOrEqual
        FindLessOrEqual = Me.ORM.FindLessOrEqual(LockType)
        Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindLessThan
        FindLessThan = Me.ORM.FindLessThan(LockType)
        Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindLast
        FindLast = Me.ORM.FindLast(LockType)
        Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindPrevious
        FindPrevious = Me.ORM.FindPrevious(LockType)
        Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindExact
        FindExact = Me.ORM.FindExact(LockType)
        Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindNext
        FindNext = Me.ORM.FindNext(LockType)
        Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindFirst
        FindFirst = Me.ORM.FindFirst(LockType)
        Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTNETTST.FindNearest
        FindNearest = Me.ORM.FindNearest(LockType)
        Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
    End Function

    ''' <summary>
    ''' Returns the table's Update result. Nothing is handed to the table first, and _dataRecord is
    ''' not re-read afterwards.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTNETTST.Update
        Return Me.ORM.Update
    End Function

    ''' <summary>
    ''' Inserts this instance's own record by naming itself as the source.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTNETTST.Insert
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Gives the table Clone() of the source's record through SetRecord rather than the source's
    ''' record object, inserts, and then re-reads the record. The Boolean from ORM.Insert is the
    ''' result, and the re-read happens whatever it is.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTNETTST) As Boolean Implements IMTNETTST.InsertFromSimilarTable
        Me.ORM.SetRecord(Table._dataRecord.Clone())
        InsertFromSimilarTable = ORM.Insert
        Me._dataRecord = CType(Me.ORM.GetRecord(), SalesOrderRecord)
    End Function

    ''' <summary>
    ''' Returns the table's Zap result directly. _dataRecord is not refreshed, so the properties
    ''' keep the last record's values.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTNETTST.Zap
        Return Me.ORM.Zap
    End Function

End Class
