Partial Friend NotInheritable Class TransactionTracker
    ''' <summary>
    ''' What Dispatch asks of the record manager for a transaction id: Begin, Commit or Abort.
    ''' </summary>
    Friend Enum TrxAction
        Begin
        Commit
        Abort
    End Enum
End Class
