''' <summary>
''' This class contains the Transaction Ledger
''' Id definitions. 
''' </summary>
Public Enum TrxLedger
    'A flags enumeration; each element is set to a different bit.
    eTrxLedgerNone = 0
    ''' <summary>
    ''' Each value is a power of two, so ledgers combine with Or: NL Or SL gives 3.
    ''' </summary>
    eTrxLedgerNL = 1
    eTrxLedgerSL = 2
    eTrxLedgerPL = 4
    eTrxLedgerCB = 8
    eTrxLedgerST = 16
    eTrxLedgerSO = 32
    eTrxLedgerPO = 64
    eTrxLedgerMisc = 128

End Enum 'TrxLedger
