Imports DalleNex

''' <summary>
''' Opens a company folder through the company wrapper MTACENT and logs in through DBLibrary,
''' printing what the library gives back for each.
''' </summary>
Module Program

    Sub Main(ByVal args As String())
        ' The company folder is the first argument, or the current folder.
        Dim companyFolder As String = If(args.Length > 0, args(0), Environment.CurrentDirectory)
        Dim userName As String = If(args.Length > 1, args(1), "MANAGER")
        Dim password As String = If(args.Length > 2, args(2), String.Empty)
        If Not companyFolder.EndsWith(IO.Path.DirectorySeparatorChar) Then
            companyFolder &= IO.Path.DirectorySeparatorChar
        End If
        Console.WriteLine("Company folder: " & companyFolder)

        Try
            Dim company As New MTACENT()
            company.Open(companyFolder)
            Console.WriteLine("Open: first record found = " & company.FindFirst() & ", error " & company.GetLastError())
            Console.WriteLine("Company: " & company.sName)
            company.Close()
        Catch ex As Exception
            Report("MTACENT", ex)
        End Try

        Try
            Console.WriteLine("Login " & userName & ": " & DBLibrary.Login(companyFolder, userName, password))
        Catch ex As Exception
            Report("DBLibrary.Login", ex)
        End Try
    End Sub

    Private Sub Report(ByVal caller As String, ByVal ex As Exception)
        Console.WriteLine(caller & " refused: " & ex.GetType().FullName & ": " & ex.Message)
        ' The wrappers rethrow what their table raised, so the top frame names the wrapper.
        Dim frame As String = ex.StackTrace.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)(0).Trim()
        Console.WriteLine("  " & frame)
    End Sub

End Module
