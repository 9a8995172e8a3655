''' <summary>
''' This enumeration is a list of values that can
''' represent the Accounting Year Values
''' </summary>
Public Enum dranovanAccountingYear
    ''' <summary>
    ''' Each value is the count of years back, from acCurrentYear 0 to ac4YearsPast 4.
    ''' </summary>
    acCurrentYear
    ac1YearPast
    ac2YearsPast
    ac3YearsPast
    ac4YearsPast '5 values available
End Enum
