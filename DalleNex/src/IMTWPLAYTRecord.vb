''' <summary>
''' Holds IParameterTable's eight fields (two Short values, two Strings and four Integers), plus
''' Clone.
''' </summary>
Public Interface IMTWPLAYTRecord

    Function Clone() As IMTWPLAYTRecord
    Property iInstance() As Short
    Property iItemNum() As Short
    Property sItemCode() As String
    Property sData() As String
    Property lData1() As Integer
    Property lData2() As Integer
    Property lData3() As Integer
    Property lData4() As Integer

End Interface
