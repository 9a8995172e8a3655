' Declares paired contracts for record-based tables: each table interface exposes the current
' record's fields as properties, plus members to open and close a data path, set up keys, move
' between records with Find methods, and write with Update, Insert or Zap. Each table interface
' has a companion Record interface with the field properties and a Clone, but none of the open,
' key, find or write members. The Find methods take only a lock type, so the key they use must
' already be held on the same object, set by a SearchByKeyN call, its named twin, or PopulateKeyN.
' A Boolean result gives no reason for a failure, so GetLastError is the only place the contract
' offers an error code.
Option Strict Off
Option Explicit On

Imports DalleNex.Constants

''' <summary>
''' The table for records keyed only by an Integer effective date, holding a base rate and an
''' additional rate as Single values.
''' </summary>
Public Interface IMTAODINT

    ''' <summary>
    ''' Dates in this table are Integer values, so key order and comparisons follow numeric order,
    ''' not calendar text.
    ''' </summary>
    Property dEffectiveDate() As Integer
    ''' <summary>
    ''' Single keeps about seven significant digits, so a rate such as 1.2345678 may read back
    ''' slightly changed after a store and reload.
    ''' </summary>
    Property sngBaseRate() As Single
    Property sngAddRate() As Single
    Property dChgDate() As Integer
    ''' <summary>
    ''' The table interface calls the who-changed field ChangedBy, but the matching Record interface
    ''' calls it sChgWho. Code that copies between the two must map these names by hand.
    ''' </summary>
    Property ChangedBy() As String

    ''' <summary>
    ''' This returns only a Boolean, so a caller learns that the length is wrong but not by how
    ''' much; Length gives the figure to compare against.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Clone returns the table interface type, not IMTAODINTRecord, so a copy made this way still
    ''' has the open, find and write members.
    ''' </summary>
    Function Clone() As IMTAODINT
    Function CRC() As Integer

    ''' <summary>
    ''' TableName, Count and Length are read-only, so callers can read a table's identity, record
    ''' count and record size but can't change them through this contract.
    ''' </summary>
    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    ''' <summary>
    ''' Open needs only DataPath. If it is called with one argument, FileName is "", OpenMode is
    ''' btrOpen.Normal and TrxID is TransactionIds.eTrxNone. A caller that needs a named file,
    ''' another mode or a transaction must pass those arguments explicitly.
    ''' </summary>
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ''' <summary>
    ''' SearchByKey0 and SearchByEffectiveDate take the same single argument, so either name can set
    ''' the key before a Find call.
    ''' </summary>
    Sub SearchByKey0(dEffectiveDate As Integer)
    Sub SearchByEffectiveDate(dEffectiveDate As Integer)
    
    ''' <summary>
    ''' PopulateKey0 takes no arguments, so whatever key it sets must come from state already on the
    ''' object rather than from the caller.
    ''' </summary>
    Sub PopulateKey0()

    ''' <summary>
    ''' Every Find method takes only an optional lock type that defaults to btrLock.None, so a call
    ''' with no argument requests no lock. The key or position it works from must be set earlier on
    ''' the same instance.
    ''' </summary>
    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    ''' <summary>
    ''' Update and Insert take no record argument, so they write whatever field values are currently
    ''' set on this object's properties.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' This takes the concrete MTAODINT class rather than IMTAODINT, so a caller holding only the
    ''' interface must have the concrete object to use it.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTAODINT) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' This is a detached form of the same five fields, with the change-author field named sChgWho.
''' Clone returns another IMTAODINTRecord.
''' </summary>
Public Interface IMTAODINTRecord
    Property dEffectiveDate() As Integer
    Property sngBaseRate() As Single
    Property sngAddRate() As Single
    Property dChgDate() As Integer
    Property sChgWho() As String
    Function Clone() As IMTAODINTRecord
End Interface

''' <summary>
''' This table is keyed three ways: by code alone, by code plus a Short part number, and by part
''' text alone.
''' </summary>
Public Interface IMTAPART

    Property sCode() As String
    ''' <summary>
    ''' iPart is a Short, so part numbers outside -32768 to 32767 can't be held in this field or
    ''' passed to SearchByKey1.
    ''' </summary>
    Property iPart() As Short
    Property sPart() As String
    Property sProdType() As String
    Property sngQty() As Single

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPART
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ''' <summary>
    ''' Key0 has a single code segment, so more than one record with the same code can share a Key0
    ''' value; Key1 adds iPart after the code.
    ''' </summary>
    Sub SearchByKey0(sCode As String)
    Sub SearchByCode(sCode As String)
    
    Sub PopulateKey0()

    ''' <summary>
    ''' The parameter order fixes the segment order of Key1: the code comes first, then the part
    ''' number. For example, SearchByKey1("A", 2) sets code "A" with part 2, and the named twin
    ''' SearchByCodePart takes the same two values in the same order.
    ''' </summary>
    Sub SearchByKey1(sCode As String, iPart As Short)
    Sub SearchByCodePart(sCode As String, iPart As Short)
    
    Sub PopulateKey1()

    ''' <summary>
    ''' Key2 is keyed on the sPart text, not on the numeric iPart used in Key1.
    ''' </summary>
    Sub SearchByKey2(sPart As String)
    Sub SearchByPart(sPart As String)
    
    Sub PopulateKey2()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPART) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' This is a detached copy of the five part fields, with property names that match IMTAPART one for
''' one.
''' </summary>
Public Interface IMTAPARTRecord
    Property sCode() As String
    Property iPart() As Short
    Property sPart() As String
    Property sProdType() As String
    Property sngQty() As Single
    Function Clone() As IMTAPARTRecord
End Interface

''' <summary>
''' Category records hold a parent and category pair, a description, grids of period values indexed
''' by accounting year and period, separate year-to-date totals, and a product count.
''' </summary>
Public Interface IMTAPCAT

    Property sParent() As String
    Property sCategory() As String
    Property sDescription() As String
    ''' <summary>
    ''' Each indexed property takes a tasAccountingYear and a tasAccountingPeriod, so one record
    ''' holds a value for every year and period pair. Quantities are Single and money values are
    ''' Decimal.
    ''' </summary>
    Property sngQtyOut(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single
    Property sngQtySold(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single
    Property cSales(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cCost(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cPurch(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cValIn(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cValOut(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    ''' <summary>
    ''' The year-to-date values are their own settable properties with no year or period parameter.
    ''' The contract does not tie them to the period grid, so changing a period value promises
    ''' nothing about these totals.
    ''' </summary>
    Property sngYTDQtyIn() As Single
    Property sngYTDQtyOut() As Single
    Property sngYTDQtySold() As Single
    Property cYTDSales() As Decimal
    Property cYTDCost() As Decimal
    Property cYTDPurch() As Decimal
    Property cYTDValIn() As Decimal
    Property cYTDValOut() As Decimal
    ''' <summary>
    ''' lProducts is an Integer field on the category record itself; nothing in the contract
    ''' computes it from other records.
    ''' </summary>
    Property lProducts() As Integer

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPCAT
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ''' <summary>
    ''' Key0 is the category alone. Key1 puts the parent first and then the category, so it groups
    ''' categories under their parent.
    ''' </summary>
    Sub SearchByKey0(sCategory As String)
    Sub SearchByCategory(sCategory As String)
    
    Sub PopulateKey0()

    ''' <summary>
    ''' SearchByKey1 and SearchByParentCategory take parent then category. Swapping the arguments
    ''' compiles, because both are String, but it builds a different key.
    ''' </summary>
    Sub SearchByKey1(sParent As String, sCategory As String)
    Sub SearchByParentCategory(sParent As String, sCategory As String)
    
    Sub PopulateKey1()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPCAT) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The Record form renames two year-to-date properties to YtdQuantityIn and YtdQuantityOut, while
''' the table uses sngYTDQtyIn and sngYTDQtyOut. All its other members keep the table's names.
''' </summary>
Public Interface IMTAPCATRecord
    Property sParent() As String
    Property sCategory() As String
    Property sDescription() As String
    Property sngQtyOut(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single
    Property sngQtySold(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single
    Property cSales(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cCost(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cPurch(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cValIn(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cValOut(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property YtdQuantityIn() As Single
    Property YtdQuantityOut() As Single
    Property sngYTDQtySold() As Single
    Property cYTDSales() As Decimal
    Property cYTDCost() As Decimal
    Property cYTDPurch() As Decimal
    Property cYTDValIn() As Decimal
    Property cYTDValOut() As Decimal
    Property lProducts() As Integer
    Function Clone() As IMTAPCATRecord
End Interface

''' <summary>
''' This is the smallest shape in the file: an Integer unique ID and a description, with Key0 on the
''' ID as the only key.
''' </summary>
Public Interface IMTAPCCCT

    Property lUniqueID() As Integer
    Property sDescription() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPCCCT
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    Sub SearchByKey0(lUniqueID As Integer)
    Sub SearchByUniqueID(lUniqueID As Integer)
    
    Sub PopulateKey0()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPCCCT) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' This is a detached copy of the ID and description, with names that match the table interface.
''' </summary>
Public Interface IMTAPCCCTRecord
    Property lUniqueID() As Integer
    Property sDescription() As String
    Function Clone() As IMTAPCCCTRecord
End Interface

''' <summary>
''' Cost records can be reached by unique ID, by code, or by cost type ID followed by code.
''' </summary>
Public Interface IMTAPCCST

    Property lUniqueID() As Integer
    Property sCode() As String
    Property sDescription() As String
    Property lCostTypeID() As Integer
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPCCST
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    Sub SearchByKey0(lUniqueID As Integer)
    Sub SearchByUniqueID(lUniqueID As Integer)
    
    Sub PopulateKey0()

    Sub SearchByKey1(sCode As String)
    Sub SearchByCode(sCode As String)
    
    Sub PopulateKey1()

    ''' <summary>
    ''' The Integer cost type ID comes before the code, so records sort by type first. For example,
    ''' type 1 with code "Z" orders ahead of type 2 with code "A".
    ''' </summary>
    Sub SearchByKey2(lCostTypeID As Integer, sCode As String)
    Sub SearchByCostTypeIDCode(lCostTypeID As Integer, sCode As String)
    
    Sub PopulateKey2()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPCCST) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' This is a detached copy of the five cost fields, with names that match IMTAPCCST.
''' </summary>
Public Interface IMTAPCCSTRecord
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sDescription() As String
    Property lCostTypeID() As Integer
    Property sUnused() As String
    Function Clone() As IMTAPCCSTRecord
End Interface

''' <summary>
''' Resource records carry a Decimal rate, links to a resource type and a cost code by Integer ID,
''' and a Single quantity grid indexed by accounting year and period.
''' </summary>
Public Interface IMTAPCRES

    Property lUniqueID() As Integer
    Property sCode() As String
    Property sName() As String
    Property sUnitOfMeasure() As String
    Property cRate() As Decimal
    Property lResourceTypeID() As Integer
    Property lCostCodeID() As Integer
    Property sNotes() As String
    ''' <summary>
    ''' The quantity grid is the only indexed property on the table interface; cAmt exists only on
    ''' the Record form.
    ''' </summary>
    Property sngQty(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPCRES
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    Sub SearchByKey0(lUniqueID As Integer)
    Sub SearchByUniqueID(lUniqueID As Integer)
    
    Sub PopulateKey0()

    Sub SearchByKey1(sCode As String)
    Sub SearchByCode(sCode As String)
    
    Sub PopulateKey1()

    Sub SearchByKey2(lResourceTypeID As Integer, sCode As String)
    Sub SearchByResourceTypeIDCode(lResourceTypeID As Integer, sCode As String)
    
    Sub PopulateKey2()

    ''' <summary>
    ''' Key3 has only the cost code ID as its segment, so many resources can share one Key3 value.
    ''' </summary>
    Sub SearchByKey3(lCostCodeID As Integer)
    Sub SearchByCostCodeID(lCostCodeID As Integer)
    
    Sub PopulateKey3()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPCRES) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' This Record form has two members the table interface lacks: the cAmt grid indexed by year and
''' period, and RecSize. Code written against IMTAPCRES can't reach either of them.
''' </summary>
Public Interface IMTAPCRESRecord
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sName() As String
    Property sUnitOfMeasure() As String
    Property cRate() As Decimal
    Property lResourceTypeID() As Integer
    Property lCostCodeID() As Integer
    Property sNotes() As String
    Property sngQty(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single
    Property sUnused() As String
    ''' <summary>
    ''' cAmt is Decimal and indexed like sngQty, but the contract states no link between the two
    ''' grids or to cRate.
    ''' </summary>
    Property cAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    ''' <summary>
    ''' RecSize is a function on the Record form, while the table exposes its size as the read-only
    ''' Length property.
    ''' </summary>
    Function RecSize() As Integer
    Function Clone() As IMTAPCRESRecord
End Interface

''' <summary>
''' This table has the same ID, code and description shape as the cost code table, but without a
''' cost type link. Its keys are the unique ID and the code.
''' </summary>
Public Interface IMTAPCREV

    Property lUniqueID() As Integer
    Property sCode() As String
    Property sDescription() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPCREV
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    Sub SearchByKey0(lUniqueID As Integer)
    Sub SearchByUniqueID(lUniqueID As Integer)
    
    Sub PopulateKey0()

    Sub SearchByKey1(sCode As String)
    Sub SearchByCode(sCode As String)
    
    Sub PopulateKey1()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPCREV) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' This is a detached copy of the three fields, with matching names.
''' </summary>
Public Interface IMTAPCREVRecord
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sDescription() As String
    Function Clone() As IMTAPCREVRecord
End Interface

''' <summary>
''' This has the same two-field shape as IMTAPCCCT, an Integer ID and a description, keyed only by
''' the ID.
''' </summary>
Public Interface IMTAPCRST

    Property lUniqueID() As Integer
    Property sDescription() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPCRST
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    Sub SearchByKey0(lUniqueID As Integer)
    Sub SearchByUniqueID(lUniqueID As Integer)
    
    Sub PopulateKey0()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPCRST) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' This is a detached copy of the ID and description.
''' </summary>
Public Interface IMTAPCRSTRecord
    Property lUniqueID() As Integer
    Property sDescription() As String
    Function Clone() As IMTAPCRSTRecord
End Interface

''' <summary>
''' Status records have String fields for default, allow-postings and allow-deletion. Key2 is built
''' on the default field, so records can be looked up by that flag's value.
''' </summary>
Public Interface IMTAPCSTS

    Property lUniqueID() As Integer
    Property sCode() As String
    Property sDescription() As String
    Property sDefault() As String
    Property sAllowPostings() As String
    Property sAllowDeletion() As String
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPCSTS
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    Sub SearchByKey0(lUniqueID As Integer)
    Sub SearchByUniqueID(lUniqueID As Integer)
    
    Sub PopulateKey0()

    Sub SearchByKey1(sCode As String)
    Sub SearchByCode(sCode As String)
    
    Sub PopulateKey1()

    ''' <summary>
    ''' SearchByKey2 takes only sDefault, so every record with the same default value shares one
    ''' Key2 value.
    ''' </summary>
    Sub SearchByKey2(sDefault As String)
    Sub SearchByDefault(sDefault As String)
    
    Sub PopulateKey2()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPCSTS) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' This is a detached copy of the seven status fields, with matching names.
''' </summary>
Public Interface IMTAPCSTSRecord
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sDescription() As String
    Property sDefault() As String
    Property sAllowPostings() As String
    Property sAllowDeletion() As String
    Property sUnused() As String
    Function Clone() As IMTAPCSTSRecord
End Interface

''' <summary>
''' Transaction records link a project, cost code, batch, resource and revenue code by Integer ID.
''' They carry an Integer date, a Single quantity, and Decimal rate, net and VAT amounts.
''' </summary>
Public Interface IMTAPCTRN

    Property lUniqueID() As Integer
    Property lProjectID() As Integer
    Property lCostCodeID() As Integer
    Property lBatchNo() As Integer
    Property dTrxDate() As Integer
    Property sTrxSource() As String
    Property sTrxType() As String
    Property sTrxSubType() As String
    Property sReference() As String
    Property sDescription() As String
    Property lResourceID() As Integer
    Property sngQuantity() As Single
    Property cRate() As Decimal
    Property cNetAmt() As Decimal
    Property cVATAmt() As Decimal
    Property lRevCodeID() As Integer
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPCTRN
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    Sub SearchByKey0(lUniqueID As Integer)
    Sub SearchByUniqueID(lUniqueID As Integer)
    
    Sub PopulateKey0()

    ''' <summary>
    ''' Keys 1, 3, 4 and 5 each put a link ID first and dTrxDate second. Records for one project,
    ''' cost code, resource or revenue code are therefore grouped together, and within a group they
    ''' are ordered by the integer date.
    ''' </summary>
    Sub SearchByKey1(lProjectID As Integer, dTrxDate As Integer)
    Sub SearchByProjectIDTrxDate(lProjectID As Integer, dTrxDate As Integer)
    
    Sub PopulateKey1()

    Sub SearchByKey2(lBatchNo As Integer)
    Sub SearchByBatchNo(lBatchNo As Integer)
    
    Sub PopulateKey2()

    Sub SearchByKey3(lCostCodeID As Integer, dTrxDate As Integer)
    Sub SearchByCostCodeIDTrxDate(lCostCodeID As Integer, dTrxDate As Integer)
    
    Sub PopulateKey3()

    Sub SearchByKey4(lResourceID As Integer, dTrxDate As Integer)
    Sub SearchByResourceIDTrxDate(lResourceID As Integer, dTrxDate As Integer)

    Sub PopulateKey4()

    ''' <summary>
    ''' This follows the same ID-then-date order as Keys 1, 3 and 4. For example, SearchByKey5(7, d)
    ''' sets revenue code 7 with date d.
    ''' </summary>
    Sub SearchByKey5(lRevCodeID As Integer, dTrxDate As Integer)
    Sub SearchByRevCodeIDTrxDate(lRevCodeID As Integer, dTrxDate As Integer)

    Sub PopulateKey5()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPCTRN) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The Record form names the VAT amount VatAmount where the table uses cVATAmt. Every other member
''' keeps the table's name.
''' </summary>
Public Interface IMTAPCTRNRecord
    Property lUniqueID() As Integer
    Property lProjectID() As Integer
    Property lCostCodeID() As Integer
    Property lBatchNo() As Integer
    Property dTrxDate() As Integer
    Property sTrxSource() As String
    Property sTrxType() As String
    Property sTrxSubType() As String
    Property sReference() As String
    Property sDescription() As String
    Property lResourceID() As Integer
    Property sngQuantity() As Single
    Property cRate() As Decimal
    Property cNetAmt() As Decimal
    ''' <summary>
    ''' This is the one renamed field in this pair, so copy code that matches members by name will
    ''' miss it.
    ''' </summary>
    Property VatAmount() As Decimal
    Property lRevCodeID() As Integer
    Property sUnused() As String
    Function Clone() As IMTAPCTRNRecord
End Interface

''' <summary>
''' Delivery records hold contact and address fields, first and last use dates as Integers, a use
''' count, a type and a unique ID. The only key is type, then delivery code, then supplier code.
''' </summary>
Public Interface IMTAPDEL

    Property sDCode() As String
    Property sSuppCode() As String
    Property sName() As String
    Property sPostCode() As String
    Property sCountry() As String
    Property sContact() As String
    Property sEMail() As String
    Property stel() As String
    Property sFax() As String
    Property sECCode() As String
    Property dFirstUsed() As Integer
    Property dLastUsed() As Integer
    Property lTimesUsed() As Integer
    Property sType() As String
    Property lUniqueID() As Integer

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPDEL
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ''' <summary>
    ''' sType is the first key segment even though it is declared late among the properties. Every
    ''' Key0 search therefore needs the type before the delivery code and the supplier code.
    ''' </summary>
    Sub SearchByKey0(sType As String, sDCode As String, sSuppCode As String)
    Sub SearchByTypeDCodeSuppCode(sType As String, sDCode As String, sSuppCode As String)
    
    Sub PopulateKey0()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPDEL) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The Record form renames the phone and fax properties to Telephone and Fax, where the table uses
''' stel and sFax.
''' </summary>
Public Interface IMTAPDELRecord
    Property sDCode() As String
    Property sSuppCode() As String
    Property sName() As String
    Property sPostCode() As String
    Property sCountry() As String
    Property sContact() As String
    Property sEMail() As String
    ''' <summary>
    ''' Telephone here corresponds to stel on IMTAPDEL, and Fax corresponds to sFax.
    ''' </summary>
    Property Telephone() As String
    Property Fax() As String
    Property sECCode() As String
    Property dFirstUsed() As Integer
    Property dLastUsed() As Integer
    Property lTimesUsed() As Integer
    Property sType() As String
    Property lUniqueID() As Integer
    Function Clone() As IMTAPDELRecord
End Interface

''' <summary>
''' Ledger total records are keyed by code and also by each of three Decimal amounts: outstanding
''' balance, year-to-date purchases and lifetime purchases. This lets records be walked in order of
''' any of those amounts.
''' </summary>
Public Interface IMTAPLTOP

    Property sPLCode() As String
    Property cOSBal() As Decimal
    Property cYTDPurch() As Decimal
    Property cLifetimePurch() As Decimal
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPLTOP
    Function CRC() As Integer

    ReadOnly Property TableName() As String

    ReadOnly Property Count() As Integer

    ReadOnly Property Length() As Integer

    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    Sub SearchByKey0(sPLCode As String)
    Sub SearchByPLCode(sPLCode As String)
    
    Sub PopulateKey0()

    ''' <summary>
    ''' Keys 1 to 3 are built on a single Decimal value each, so records with equal amounts share a
    ''' key value. For example, two records both with a balance of 0 share one Key1 value.
    ''' </summary>
    Sub SearchByKey1(cOSBal As Decimal)
    Sub SearchByOSBal(cOSBal As Decimal)
    
    Sub PopulateKey1()

    Sub SearchByKey2(cYTDPurch As Decimal)
    Sub SearchByYTDPurch(cYTDPurch As Decimal)
    
    Sub PopulateKey2()

    Sub SearchByKey3(cLifetimePurch As Decimal)
    Sub SearchByLifetimePurch(cLifetimePurch As Decimal)
    
    Sub PopulateKey3()

    Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean

    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(Table As MTAPLTOP) As Boolean
    Function Zap() As Boolean

End Interface

''' <summary>
''' The Record form renames the outstanding balance to OsBalance, where the table uses cOSBal. The
''' other four members keep the table's names.
''' </summary>
Public Interface IMTAPLTOPRecord
    Property sPLCode() As String
    ''' <summary>
    ''' OsBalance corresponds to cOSBal on IMTAPLTOP and is the only renamed member in this pair.
    ''' </summary>
    Property OsBalance() As Decimal
    Property cYTDPurch() As Decimal
    Property cLifetimePurch() As Decimal
    Property sUnused() As String
    Function Clone() As IMTAPLTOPRecord
End Interface
