''' <summary>
''' Joins MTABANK.InsertFromSimilarTable to the IMTABANK member of that name.
''' </summary>
Partial Public Class MTABANK

    Private Function InsertFromSimilarBank(ByVal Table As MTABANK) As Boolean Implements DalleNex.IMTABANK.InsertFromSimilarTable
        Return InsertFromSimilarTable(Table)
    End Function

End Class
