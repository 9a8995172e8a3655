Imports DalleNex
Imports Xunit

''' <summary>
''' The DalleNex library as a caller meets it. Its string tables are not in this repository and the
''' product is not registered here, so every table a caller opens is refused; these tests show where
''' that refusal comes.
''' </summary>
Public Class DalleNexTests

    Private Shared ReadOnly CompanyFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "DalleNexCompany") & IO.Path.DirectorySeparatorChar

    <Fact>
    Public Sub OpeningTheCompanyTableIsRefusedBeforeTheFolderIsRead()
        ' The record buffer is refused while the wrapper is built, so Open is never reached.
        Dim refusal = Assert.Throws(Of ArgumentNullException)(Function() New MTACENT())
        Assert.Contains("MTACENT..ctor", refusal.StackTrace)
    End Sub

    <Fact>
    Public Sub LoginIsRefusedAtTheUserFileBeforeAnyPasswordIsChecked()
        ' Login builds its user-file wrapper before the data integrity check and the user search.
        Dim refusal = Assert.Throws(Of ArgumentNullException)(Function() DBLibrary.Login(CompanyFolder, "MANAGER", String.Empty))
        Assert.Contains("UserProfileTable..ctor", refusal.StackTrace)
    End Sub

End Class
