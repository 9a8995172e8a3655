Imports System.Reflection
Imports DalleNex
Imports Xunit

''' <summary>
''' The DalleNex library as a caller meets it. Its string tables are not in this repository and the
''' product is not registered here, so every table a caller opens is refused; these tests show where
''' that refusal comes and what a caller has already been given before it.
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

    <Fact>
    Public Sub UnlockingWithAKeyDoesNotLiftTheRefusal()
        DBLibrary.Unlock("ANY-KEY-0001")
        Try
            Assert.Throws(Of ArgumentNullException)(Function() DBLibrary.Login(CompanyFolder, "MANAGER", String.Empty))
            Assert.Throws(Of ArgumentNullException)(Function() New MTABANK())
        Finally
            DBLibrary.Unlock(String.Empty)
        End Try
    End Sub

    <Fact>
    Public Sub EveryWrapperOpensInNormalModeWithoutATransactionAndFindsWithoutALock()
        ' What a caller who leaves the optional arguments out hands on to the table.
        Dim wrappers = GetType(MTACENT).Assembly.GetExportedTypes().Where(Function(t) t.IsClass AndAlso t.GetMethod("Open") IsNot Nothing).ToList()
        Assert.True(wrappers.Count > 100)
        For Each wrapper In wrappers
            For Each p In wrapper.GetMethod("Open").GetParameters().Where(Function(x) x.IsOptional)
                If p.ParameterType Is GetType(btrOpen) Then Assert.Equal(btrOpen.Normal, CType(p.DefaultValue, btrOpen))
                If p.ParameterType Is GetType(TransactionIds) Then Assert.Equal(TransactionIds.eTrxNone, CType(p.DefaultValue, TransactionIds))
            Next
            For Each find In wrapper.GetMethods().Where(Function(m) m.Name.StartsWith("Find") AndAlso m.GetParameters().Length = 1 AndAlso m.GetParameters()(0).ParameterType Is GetType(btrLock))
                Assert.True(find.GetParameters()(0).IsOptional, wrapper.Name & "." & find.Name)
                Assert.Equal(btrLock.None, CType(find.GetParameters()(0).DefaultValue, btrLock))
            Next
        Next
    End Sub

End Class
