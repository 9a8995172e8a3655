''' <summary>
''' This class contains the Transation Modes (access 
''' levels from security setups) Id definitions. 
''' </summary>
Public Enum eTrxMode
    ''' <summary>
    ''' Values rise with access from 0 to 2, so an unset mode is Disabled.
    ''' </summary>
    Disabled    '  Disabled Transaction  
    Selected    '  Limited Access Transaction
    Enabled     '  Enabled Transaction / Menu 
End Enum 'eTrxMode
