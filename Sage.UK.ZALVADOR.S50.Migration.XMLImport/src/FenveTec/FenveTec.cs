#pragma warning disable 1591

namespace FenveTec
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    
    /// <summary>
    /// The dual interface lets callers bind through the vtable or through IDispatch, and the DispId
    /// values name each member to the server, so changing one breaks dispatch-based calls.
    /// </summary>
    [ComImport()]
    [Guid("7075CC64-F056-11D0-A34B-000000000000")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[TypeIdentifier]
    public interface IWorkSpace
    {
        
        /// <summary>
        /// With no arguments, all four parameters pass empty BSTRs. PreserveSig returns the native
        /// value directly, with no HRESULT-to-exception translation, and the VARIANT_BOOL result
        /// becomes a bool.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Connect([MarshalAs(UnmanagedType.BStr)] string Path = "", [MarshalAs(UnmanagedType.BStr)] string Usr = "", [MarshalAs(UnmanagedType.BStr)] string Psw = "", [MarshalAs(UnmanagedType.BStr)] string Unique = "");
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object CreateObject([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Disconnect();
        
        [DispId(39)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object CreateESubmissionSetting();
    }

    /// <summary>
    /// DefaultMember names _Fields, which uses DispId 0, so a late-bound default or indexed access
    /// on a record resolves to _Fields.
    /// </summary>
    [ComImport()]
    [Guid("18629F04-F2A4-11D0-9E63-008048AADD4E")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [DefaultMember("_Fields")]
	[TypeIdentifier]
    public interface ISDORecord
    {
        [DispId(0)]
        Fields _Fields { [DispId(0)]
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
                get;
                [DispId(0)]
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
                [param: In()]
                set;
        }

        /// <summary>
        /// The Count getter and setter share DispId 2 and lack PreserveSig, so a failing HRESULT
        /// surfaces as an exception.
        /// </summary>
        [DispId(2)]
        int Count { [DispId(2)]
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
                get;
                [DispId(2)]
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
                [param: In()]
                set;
        }

        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int  RecordNumber();

        /// <summary>
        /// Each navigation method returns the server's VARIANT_BOOL converted to bool.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool MoveFirst();

        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool MoveLast();

        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool MoveNext();

        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool MovePrev();

        /// <summary>
        /// Partial is passed to the server as a VARIANT_BOOL.
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool  Find([MarshalAs(UnmanagedType.VariantBool)] bool Partial);

        [DispId(13)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool  Remove();

        [DispId(16)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool CancelUpdate();
    }

	/// <summary>
	/// Values sit in separate bit ranges: access 0–2, sharing 0–64, then 512, 4096 and 16384. They
	/// can be OR'd together, for example sdoReadWrite | sdoShareDenyNone = 1 | 64 = 65. sdoRead and
	/// sdoShareCompat are both 0, so ToString of 0 may print either name.
	/// </summary>
	[TypeIdentifier("831b5d6b-3c77-4fce-b693-b4ec1e7c71d6", "FenveTec.OpenMode")]
    public enum OpenMode
    {
        
        sdoRead = 0,
        
        sdoReadWrite = 1,
        
        sdoWrite = 2,
        
        sdoShareCompat = 0,
        
        sdoShareExclusive = 16,
        
        sdoShareDenyWrite = 32,
        
        sdoShareDenyRead = 48,
        
        sdoShareDenyNone = 64,
        
        sdoDelete = 512,
        
        sdoCreate = 4096,
        
        sdoExist = 16384,
    }

	/// <summary>
	/// Codes run from 0 to 6 and are passed as raw integers, so renumbering changes what the server
	/// receives.
	/// </summary>
	[TypeIdentifier("831b5d6b-3c77-4fce-b693-b4ec1e7c71d6", "FenveTec.PriceListType")]
    public enum PriceListType
    {
        
        plFixed = 0,
        
        plStandard = 1,
        
        plDecreasePercent = 2,
        
        plDecreaseValue = 3,
        
        plMarkupCost = 4,
        
        plMarkupValue = 5,
        
        plMarkupSales = 6,
    }

	/// <summary>
	/// The values are not contiguous and must stay exactly as given, because they are exchanged as
	/// raw integers.
	/// </summary>
	[TypeIdentifier("831b5d6b-3c77-4fce-b693-b4ec1e7c71d6", "FenveTec.priceTypes")]
    public enum priceTypes
    {
        
        pricePriceList = 80,
        
        priceSpecial = 83,
        
        priceSupplier = 85,
    }
}

#pragma warning restore 1591
