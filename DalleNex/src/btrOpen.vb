''' <summary>
''' This class contains the Btrieve API Funciton
''' Open Mode Ids definitions.
''' </summary>
Public Enum btrOpen

    '*** Open expects byRef OwnerName as String (1024 bytes long) ***
    Normal = 0                   ' 1-10 can use local data files
    ''' <summary>
    ''' Every mode other than Normal is negative.
    ''' </summary>
    Accelerated = -1             ' Use file acceration
    [ReadOnly] = -2              ' The file is opened in read-only mode
    ''' <summary>
    ''' Read is an alias: it equals ReadOnly, -2, so the two compare equal.
    ''' </summary>
    Read = [ReadOnly]            ' Read-only access - deny write
    Verify = -3                  ' Open in Normal mode verifying file integrity
    Exclusive = -4               ' gets exclusive access to the file

End Enum
