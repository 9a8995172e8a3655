''' <summary>
''' This class contains the Btrieve Record
''' Save Method Ids definitions.
''' </summary>
Public Enum btrSave
    ''' <summary>
    ''' Values equal the btrOp codes, so a cast gives the matching operation.
    ''' </summary>
    Insert = btrOp.Insert
    Update = btrOp.Update
End Enum
