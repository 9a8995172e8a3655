/*
 * Declares late-bound COM types for a data-object record file: an interface that opens a file,
 * walks, finds and locks its records, plus the FileType and DiaryEventOccurenceType enumerations.
 * Every member is reached through IDispatch by its DispId, so those numbers, not the member names
 * or their order, must match the COM library. A caller typically opens a file, moves to the first
 * record, reads fields and advances until a move call returns false. Callers such as the trial
 * balance reader use a false move result as the end of the records.
 */
namespace FenveTec {
    using System.Diagnostics.CodeAnalysis;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    
    /// <summary>
    /// ComImport with TypeIdentifier makes this an embedded interop type, matched to the COM
    /// library's interface by this GUID, so changing the GUID breaks the cast from the COM object.
    /// DefaultMember points at _Fields, which also holds DispId 0, the dispatch default member.
    /// </summary>
    [GuidAttribute("5A03E540-F148-11D0-9E61-008048AADD4E")]
    [ComImportAttribute()]
    [InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)]
    [DefaultMemberAttribute("_Fields")]
    [TypeIdentifierAttribute()]
    public interface ISDOFile {
        
        /// <summary>
        /// Both accessors share DispId 1, as the dispatch property get and put of one property.
        /// </summary>
        [DispIdAttribute(1)]
        FileType FileType {
            [MethodImplAttribute(MethodImplOptions.InternalCall)]
            [DispIdAttribute(1)]
            get;
            [MethodImplAttribute(MethodImplOptions.InternalCall)]
            [DispIdAttribute(1)]
            set;
        }
        
        /// <summary>
        /// DispId 0 is the dispatch default value, so late-bound code that uses the object without
        /// a member name reaches this property.
        /// </summary>
        [DispIdAttribute(0)]
        object _Fields {
            [MethodImplAttribute(MethodImplOptions.InternalCall)]
            [DispIdAttribute(0)]
            get;
            [MethodImplAttribute(MethodImplOptions.InternalCall)]
            [DispIdAttribute(0)]
            set;
        }
        
        /// <summary>
        /// PreserveSig on this and the following methods keeps the declared return value as the
        /// call's result instead of reshaping the signature around an HRESULT.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        bool Seek(int lRecNo);
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(6)]
        int Count();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        bool Lock(int lRecNo);
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(8)]
        bool Unlock(int lRecNo);
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(9)]
        bool Open(OpenMode OpenMode);
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(10)]
        void Close();
        
        /// <summary>
        /// MarshalAs Struct sends each object argument as a VARIANT, so the field and the search
        /// value can be of any type the COM side accepts. FindNext takes the same pair.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(11)]
        bool FindFirst([MarshalAsAttribute(UnmanagedType.Struct)] object varField, [MarshalAsAttribute(UnmanagedType.Struct)] object varSearch);
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(12)]
        bool FindNext([MarshalAsAttribute(UnmanagedType.Struct)] object varField, [MarshalAsAttribute(UnmanagedType.Struct)] object varSearch);
        
        /// <summary>
        /// The four move methods return bool, which callers use directly as a loop condition.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(13)]
        bool MoveFirst();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(14)]
        bool MoveLast();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(15)]
        bool MoveNext();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(16)]
        bool MovePrev();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(17)]
        int RecordNumber();
    }
    
    /// <summary>
    /// TypeIdentifier with the library scope GUID and full name lets this embedded enum count as
    /// the same type as the COM library's own. The values are sparse and start at -1, so code must
    /// not treat them as contiguous or use them as array indexes.
    /// </summary>
    [TypeIdentifierAttribute("831b5d6b-3c77-4fce-b693-b4ec1e7c71d6", "FenveTec.FileType")]
    public enum FileType {
        
        sdoUndefinedFile = -1,
        
        sdoSetupData = 0,
        
        sdoInvoiceData = 1,
        
        sdoInvoiceIndex = 2,
        
        sdoInvoiceItem = 3,
        
        sdoStockData = 4,
        
        sdoStockIndex = 5,
        
        sdoStockTrans = 6,
        
        sdoStockCategory = 7,
        
        sdoSalesData = 8,
        
        sdoPurchaseData = 9,
        
        sdoNominalData = 10,
        
        sdoBankData = 11,
        
        sdoHeaderData = 12,
        
        sdoSalesIndex = 13,
        
        sdoPurchaseIndex = 14,
        
        sdoNominalIndex = 15,
        
        sdoBankIndex = 16,
        
        sdoChartData = 17,
        
        sdoControlData = 18,
        
        sdoDepartmentData = 19,
        
        sdoCurrencyData = 20,
        
        sdoRecurringData = 21,
        
        sdoPrepaymentData = 22,
        
        sdoAccrualData = 23,
        
        sdoDepreciationData = 24,
        
        sdoSopData = 25,
        
        sdoSopIndex = 26,
        
        sdoSopItem = 27,
        
        sdoPopData = 28,
        
        sdoPopIndex = 29,
        
        sdoPopItem = 30,
        
        sdoAccessData = 31,
        
        sdoQueueData = 32,
        
        sdoAssetIndex = 33,
        
        sdoAssetData = 34,
        
        sdoAssetCategory = 35,
        
        sdoSplitData = 36,
        
        sdoUsageData = 37,
        
        sdoContactData = 38,
        
        sdoContactDateIndex = 39,
        
        sdoContactAccountIndex = 40,
        
        sdoContactMemo = 41,
        
        sdoCreditMemo = 42,
        
        sdoToDoData = 43,
        
        sdoToDoIndex = 44,
        
        sdoToDoMemo = 45,
        
        sdoBillsData = 46,
        
        sdoServiceData = 47,
        
        sdoCreditChargeData = 48,
        
        sdoAccStatusData = 49,
        
        sdoCourierWWWData = 50,
        
        sdoBankWWWData = 51,
        
        sdoCreditWWWData = 52,
        
        sdoMiscWWWData = 53,
        
        sdoRemittanceData = 54,
        
        sdoRemittanceIndex = 55,
        
        sdoPriceListsData = 56,
        
        sdoPriceListsIndex = 57,
        
        sdoPriceData = 58,
        
        sdoPriceIndex = 59,
        
        sdoSalesDeliveryData = 60,
        
        sdoSalesDeliveryIndex = 61,
        
        sdoPurchaseDeliveryData = 62,
        
        sdoPurchaseDeliveryIndex = 63,
        
        sdoCompanyDeliveryData = 64,
        
        sdoCompanyDeliveryIndex = 65,
        
        sdoGoodsNotesData = 66,
        
        sdoGoodsNotesIndex = 67,
        
        sdoBankRemitData = 68,
        
        sdoBankRemitIndex = 69,
        
        sdoCountryCodeData = 70,
        
        sdoCountryCodeIndex = 71,
        
        /// <summary>
        /// Numbering jumps from 71 to 82 here, so a cast from an int in that gap gives a value with
        /// no name.
        /// </summary>
        sdoDisputedReasonData = 82,
        
        sdoProjectData = 83,
        
        sdoProjectIndex = 84,
        
        sdoProjectUniqueIndex = 85,
        
        sdoProjectStatusData = 86,
        
        sdoProjectStatusIndex = 87,
        
        sdoProjectStatusUniqueIndex = 88,
        
        sdoProjectResourceData = 89,
        
        sdoProjectResourceIndex = 90,
        
        sdoProjectResourceUniqueIndex = 91,
        
        sdoProjectCostCodeData = 92,
        
        sdoProjectCostCodeIndex = 93,
        
        sdoProjectCostCodeUniqueIndex = 94,
        
        sdoProjectRevenueCodeData = 95,
        
        sdoProjectRevenueCodeIndex = 96,
        
        sdoProjectRevenueCodeUniqueIndex = 97,
        
        sdoProjectTransactionData = 98,
        
        sdoProjectTransactionUniqueIndex = 99,
        
        sdoProjectOnlyTransactionData = 100,
        
        sdoProjectOnlyTransactionIndex = 101,
        
        sdoProjectResourceTypeData = 102,
        
        sdoProjectResoruceTypeUniqueIndex = 103,
        
        /// <summary>
        /// sdoCategory and sdoGDNData both equal 104, so they compare equal, and Enum.ToString on
        /// 104 may return either name.
        /// </summary>
        sdoCategory = 104,
        
        sdoGDNData = 104,
        
        sdoGDNIndex = 105,
        
        sdoCharityFund = 157,
        
        sdoCharityFundType = 158,
        
        sdoCISSubcontractor = 168,
        
        sdoFinancialBudget = 174,
        
        sdoCISSubcontractorTaxHistory = 182,
        
        sdoESubmissionSettings = 184,
        
        sdoCISSettings = 185,
        
        sdoCISSubcontractorLegacy = 186,
        
        sdoSalesActiveIndex = 250,
        
        sdoPurchaseActiveIndex = 251,
        
        sdoStockActiveIndex = 252,
        
        sdoVerbResultData = 256,
        
        sdoVerbResultIndex = 257,
        
        sdoBankFeedLineData = 265,
        
        sdoBankFeedLineIndex = 266,
        
        sdoDocumentLinkData = 267,
        
        sdoDocumentLinkIndex = 268,
        
        sdoDocLinkInvOrderData = 269,
        
        sdoDocLinkInvOrderIndex = 270,
        
        sdoDocLinkContactHistoryData = 271,
        
        sdoDocLinkContactHistoryIndex = 272,
    }
    
    /// <summary>
    /// Embedded like FileType; its four values run from 0 to 3.
    /// </summary>
    [TypeIdentifierAttribute("831b5d6b-3c77-4fce-b693-b4ec1e7c71d6", "FenveTec.DiaryEventOccurenceType")]
    public enum DiaryEventOccurenceType {
        
        sdoNotRecurring = 0,
        
        sdoRecurrenceMaster = 1,
        
        sdoRecurrenceOccurrence = 2,
        
        sdoRecurrenceException = 3,
    }
}
