''' <summary>
''' This class contains the Trading Record Locks Id
''' definitions.
''' </summary>
Public Enum btrLock

    '*** btrLock record lock constants ***
    None = 0

    '100 means to wait for the lock, you may wait
    'for a record lock for up to 30 seconds. After 30
    'seconds, you will receive Btrieve status code 84
    Wait = 100

    '200 means don't wait for the lock, if any other
    'workstation has this same record locked, you'll
    'receive Btrieve status code 80 almost immediately
    NoWait = 200

End Enum 'btrLock
