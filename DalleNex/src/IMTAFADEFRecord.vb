''' <summary>
''' Repeats IMTAFADEF's ten fields with the same names and types in the same order, with Clone as
''' its only method.
''' </summary>
Public Interface IMTAFADEFRecord
    Property lUniqueID() As Integer
    Property sDescription() As String
    Property lDeprecMethod() As Integer
    Property lAssetLifetime() As Integer
    Property sngDeprecRate() As Single
    Property lNLProvisionAcct() As Integer
    Property lNLExpenseAcct() As Integer
    Property lPostingIntervalID() As Integer
    Property sNLProvisionDept() As String
    Property sNLExpenseDept() As String

    Function Clone() As IMTAFADEFRecord
End Interface
