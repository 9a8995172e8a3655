''' <summary>
''' This class contains the Transaction Classes
''' Id definitions.
''' </summary>
Public Enum TransactionIds As Integer
    ''' <summary>
    ''' Values are implicit from 0, so inserting a member shifts every later value. eTrxNone is
    ''' 0 and is the default TrxID for Open.
    ''' </summary>
    eTrxNone

    '*** READ CLASSES ***
    eTrx034          '  Batch  - Filter
    ''' <summary>
    ''' The number in a name is not its value: eTrx034 is 1 and eTrx052 is 2.
    ''' </summary>
    eTrx052          '  Audit  - File

    '*** SPECIAL ROUTINES TRANSACTION CLASSES ***
    eTrx121          ' Depreciation Postings
    eTrx122          ' Consolidation Routine
    eTrx125          ' Money Adjustment

    eTrx220          '  SL Customers Register   - File
    eTrx221          '  SL Customers Register   - Data
    eTrx222          '  SL Customers Line Item  - File
    eTrx223          '  SL Customers Line Item  - Data

    eTrx251
    eTrx252

    eTrx320          '  SI  Suppliers Register  - File
    eTrx321          '  SI  Suppliers Register  - Data
    eTrx322          '  SI  Suppliers Line Item - File
    eTrx323          '  SI  Suppliers Line Item - Data

    eTrx351
    eTrx352

    eTrx364          'Clear Analysis Records

    eTrx420          '  Stock               - File
    eTrx421          '  Stock               - Data         
    eTrx422          '  Stock Line Item     - File
    eTrx423          '  Stock Line Item     - Data

    eTrx521
    eTrx522

    eTrx582          'Foreign Exchange Revaluation

    eTrx614          '  M/C Bank Reconcilliation

    ''' <summary>
    ''' Print and Post share 625 in their names but are separate values, 27 and 28.
    ''' </summary>
    eTrx625Print    '    M/C  Analysis Cheques - Print
    eTrx625Post     '    M/C  Analysis Cheques - Post

    '*** SPECIAL ROUTINES TRANSACTION CLASSES NO ID ***
    eTrxAddNewCustomer                  '  New Customer
    ''' <summary>
    ''' These members continue the count after eTrx625Post, so eTrxAddNewCustomer above is 29
    ''' and this is 30.
    ''' </summary>
    eTrxAddNewStockOBal                 '  New Stock
    eTrxAddNewSupplier                  '  New Supplier
    eTrxAssetDepreciation               '  Asset Depreciation
    eTrxConsolidation                   '  Consolidation
    eTrxMoneyAdjustment                 '  Money Adjustment
    eTrxPacioliClientDataChange         '  Export Change Pacioli Client Data

End Enum 'TransactionIds 
