''' <summary>
''' This class contains the DRANOVAN Accounting Period Id
''' definitions.
''' </summary>
Public Enum dranovanAccountingPeriod
    ''' <summary>
    ''' acPeriodBBF is 0, so acPeriod1 to acPeriod13 equal their period numbers.
    ''' </summary>
    acPeriodBBF
    acPeriod1
    acPeriod2
    acPeriod3
    acPeriod4
    acPeriod5
    acPeriod6
    acPeriod7
    acPeriod8
    acPeriod9
    acPeriod10
    acPeriod11
    acPeriod12
    acPeriod13
    acPeriodTotal '14
End Enum
