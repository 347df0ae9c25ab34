/*
 * Declares a COM interface through which managed code calls a native object identified by the GUID
 * on the interface. No member has a managed body; each call is routed through COM interop by its
 * slot and DispId. Results come back in three ways: read-only properties, get_/set_ method pairs
 * that share one DispId for read-write settings, and ref parameters that the native side may
 * overwrite before returning. Strings cross the boundary as BSTRs in both directions. Every
 * operation method except Disconnect and Terminate returns a bool, so a false result arrives as a
 * value and not as an exception.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace LormeLor
{
    /// <summary>
    /// With no InterfaceType attribute, a ComImport interface is treated as dual, so calls bind by
    /// vtable slot in declaration order. Inserting, removing or reordering members, property
    /// getters included, shifts every later slot and makes calls land on the wrong native method.
    /// The Guid must equal the native interface IID, or the cast from the COM object to this
    /// interface fails. FHidden only hides the type from type-library browsers.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden), Guid("F9A9EFD4-1AA6-4275-B3E8-CAE9A8F8C8D6")]
    public interface ElneNor___v0
    {
        /// <summary>
        /// The same DispId is placed on the property and on its getter, and the two must stay
        /// equal. With no setter declared, this property takes a single read slot, unlike the
        /// get_/set_ pairs further down.
        /// </summary>
        [DispId(1745028584)]
        short HostPort { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028584)] get; }

        /// <summary>
        /// The result is marshaled from a BSTR into a managed string, and the interop layer frees
        /// the native BSTR after copying it.
        /// </summary>
        [DispId(1745028583)]
        string HostIP { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028583)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(1745028582)]
        short OfficePort { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028582)] get; }

        [DispId(1745028581)]
        ConnTypes ConnectionType { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028581)] get; }

        [DispId(1745028580)]
        int SecuritySeed { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028580)] get; }

        [DispId(1745028579)]
        byte ErrorCode { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028579)] get; }

        [DispId(1745028578)]
        string ErrorDescription { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028578)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810863)]
        bool AbortTimer();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810864)]
        bool AlternateOperation([In] byte NumOperation);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810865)]
        bool CleanBulk([In] bool Complete);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810866)]
        bool CloseAll();

        /// <summary>
        /// All four arguments are [In, Out] by ref. Their values on entry are sent to the native
        /// side, and whatever it writes is copied back into the caller's variables when the call
        /// returns, separately from the bool result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810867)]
        bool CheckLevels([In, Out] ref bool LowLevelActive, [In, Out] ref bool HopperFull, [In, Out] ref LC_CashBox_State CoinCashBoxState, [In, Out] ref LC_CashBox_State NoteCashBoxState);

        /// <summary>
        /// FullPathFile is input only, while Device, FirmWareVersion and DataSet are in/out. A null
        /// string goes in as a null BSTR, and the caller's string variable is replaced by whatever
        /// BSTR comes back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810868)]
        bool CheckSmartFirmwareFile([In, MarshalAs(UnmanagedType.BStr)] string FullPathFile, [In, Out] ref LC_Smart_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DataSet);

        /// <summary>
        /// C# substitutes parameter defaults like PayBack = false at each call site. A caller that
        /// omits the argument sends exactly the value written here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810869)]
        bool Disable([In] bool PayBack = false);

        /// <summary>
        /// Operation is a byte defaulting to 0xff (255), the same default used by TargetValue,
        /// ValueIN and GetLastIN. Omitting it in any of these passes the top byte value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810870)]
        bool DiscardOperation([In] byte Operation = 0xff);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810871)]
        bool DiscardPayOperation();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810872)]
        bool Display([In, MarshalAs(UnmanagedType.BStr)] string Line1, [In, MarshalAs(UnmanagedType.BStr)] string Line2, [In] bool UseBigFont = false);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810873)]
        bool SetDisplayText([In] byte Code, [In, MarshalAs(UnmanagedType.BStr)] string NewText);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810874)]
        bool SetCCChange([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In] int Change);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810875)]
        bool GetCCChange([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, Out] ref int Change);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810876)]
        bool EmptyCashBox([In] LC_CashBox Device_ID);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810877)]
        bool EmptyDevice([In] LC_CashBox Device_ID);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810878)]
        bool EmptyDeviceSpecific([In, MarshalAs(UnmanagedType.BStr)] string Denoms, [In, MarshalAs(UnmanagedType.BStr)] string NumberToKeep);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810879)]
        bool Enable();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810880)]
        bool ForceCoinLevel([In] int Value, [In] int Level, [In] bool AddToCurrentLevel);

        /// <summary>
        /// ResetValue is an optional by-ref bool. When omitted, false is sent in a temporary whose
        /// returned value is lost. When supplied, the native side may write back into it, as it may
        /// with Value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810881)]
        bool GetBrokenCents([In, Out] ref int Value, [In, Out, Optional, DefaultParameterValue(false)] ref bool ResetValue);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810882)]
        bool GetCountryCodes([In, Out, MarshalAs(UnmanagedType.BStr)] ref string MainCC, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string OtherCC);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810883)]
        bool GetCCDenominations([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Coins, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Notes);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810884)]
        bool GetCashBoxLevel([In, Out, MarshalAs(UnmanagedType.BStr)] ref string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);

        /// <summary>
        /// Values is input only and Levels is in/out. GetLowLevelNotes and GetMaxLevel have the
        /// same shape, while SetLowLevelNotes and SetMaxLevel take both strings as input only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810885)]
        bool GetCurrentLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810886)]
        bool GetFirmWareVersion([In] LC_Logical_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DataSet);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810887)]
        bool SetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Levels);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810888)]
        bool GetInhibitState([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Inhibits);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810889)]
        bool GetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810890)]
        bool GetMaxLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810891)]
        bool GetCounters([In, Out] ref int CoinCounter, [In, Out] ref int NoteCounter);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810892)]
        bool ResetCounter([In] LC_CashBox Device_ID);

        /// <summary>
        /// Value is an int amount and TestOnly defaults to false. PaySpecific takes denominations
        /// and counts as two BSTR strings instead, and their layout is interpreted only by the
        /// native side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810893)]
        bool Pay([In] int Value, [In] bool TestOnly = false);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810894)]
        bool PaySpecific([In, MarshalAs(UnmanagedType.BStr)] string Denoms, [In, MarshalAs(UnmanagedType.BStr)] string NumberOf, [In] bool TestOnly = false);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810895)]
        bool Reset();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810896)]
        bool SetInhibitState([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Inhibits);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810897)]
        bool SetMaxLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Levels);

        /// <summary>
        /// Configuration is passed by value, while Device is an optional in/out int defaulting to
        /// 0. A caller that needs what the native side leaves in Device must pass its own variable
        /// rather than omit it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810898)]
        bool StartUp([In] byte Configuration, [In, Out, Optional, DefaultParameterValue(0)] ref int Device);

        /// <summary>
        /// State sits between method slots, and its getter occupies the vtable slot at this
        /// position. Moving it to group it with the other properties would shift the slots of
        /// TargetValue and of everything after it.
        /// </summary>
        [DispId(1745028577)]
        byte State { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028577)] get; }

        /// <summary>
        /// Value is both sent and returned, so the caller's int may hold a different number after
        /// the call. ValueIN has the same shape, and ValueOUT and ValueToCashBox take only the
        /// by-ref Value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810899)]
        bool TargetValue([In, Out] ref int Value, [In] byte Operation = 255);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810900)]
        bool Totalize([In] int Total_Value, [In] bool AutoClose = false);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810901)]
        bool UpdateSmartFirmware([In, MarshalAs(UnmanagedType.BStr)] string FullPathFile, [In] LC_Smart_Devices Device);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810902)]
        bool ValueIN([In, Out] ref int Value, [In] byte Operation = 255);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810903)]
        bool ValueOUT([In, Out] ref int Value);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810904)]
        bool ValueToCashBox([In, Out] ref int Value);

        /// <summary>
        /// The host address goes in as a BSTR, both ports and the security seed as int, and
        /// ConnectionType as the ConnTypes enum, which is marshaled as its underlying integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810905)]
        bool Connect([In, MarshalAs(UnmanagedType.BStr)] string HostIP, [In] int HostPort, [In] int OfficePort, [In] ConnTypes ConnectionType, [In] int SecuritySeed);

        /// <summary>
        /// Disconnect and Terminate return void. A native failure here can only surface as an
        /// exception raised from a failing HRESULT, never as a false result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810906)]
        void Disconnect();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810907)]
        void Terminate();

        /// <summary>
        /// ID is in/out, so an initial string is sent in, and the returned BSTR replaces the
        /// caller's variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810914)]
        bool GetUnikeID([In, Out, MarshalAs(UnmanagedType.BStr)] ref string ID);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810916)]
        bool ActivateRefillMode();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810917)]
        bool SetLogPath([In, MarshalAs(UnmanagedType.BStr)] string NewPath);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810918)]
        bool SetLanguage([In] Idiomas Idioma);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810927)]
        bool GetDevices([In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceList);

        /// <summary>
        /// CountryCodes, AmountsOrDenom and Detail are required in/out values, each sent with its
        /// current content and possibly overwritten. Operation is an optional in/out byte
        /// defaulting to 255.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810928)]
        bool GetLastIN([In, Out, MarshalAs(UnmanagedType.BStr)] ref string CountryCodes, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string AmountsOrDenom, [In, Out] ref bool Detail, [In, Out, Optional, DefaultParameterValue((byte)255)] ref byte Operation);

        /// <summary>
        /// Read-write settings are declared as separate get_ and set_ methods that share one
        /// DispId, and each takes its own slot in this order. C# sees them as methods marked
        /// SpecialName, not as a property, so callers invoke them as ordinary methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028576)]
        byte get_BCMaxCoins();

        /// <summary>
        /// The setter takes its new value as an [In, Out] ref. The caller therefore passes a
        /// variable, and any value the native side leaves there is copied back into that variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028576)]
        void set_BCMaxCoins([In, Out] ref byte p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028575)]
        int get_BCMinValue();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028575)]
        void set_BCMinValue([In, Out] ref int p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028574)]
        bool get_CancelLowLevel();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028574)]
        void set_CancelLowLevel([In, Out] ref bool p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028573)]
        bool get_CancelValueEvents();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028573)]
        void set_CancelValueEvents([In, Out] ref bool p0);

        /// <summary>
        /// ConfigID is read-only and breaks the run of get_/set_ pairs. Its single getter slot lies
        /// between the CancelValueEvents and CoinCashBoxDetect pairs and has to stay there.
        /// </summary>
        [DispId(1745028572)]
        byte ConfigID { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028572)] get; }

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028571)]
        bool get_CoinCashBoxDetect();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028571)]
        void set_CoinCashBoxDetect([In, Out] ref bool p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028570)]
        bool get_DisableAutoText();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028570)]
        void set_DisableAutoText([In, Out] ref bool p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028569)]
        int get_LightTime();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028569)]
        void set_LightTime([In, Out] ref int p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028568)]
        bool get_LogDisable();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028568)]
        void set_LogDisable([In, Out] ref bool p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028567)]
        byte get_MaxCoins();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028567)]
        void set_MaxCoins([In, Out] ref byte p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028566)]
        int get_MaxPayout();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028566)]
        void set_MaxPayout([In, Out] ref int p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028565)]
        byte get_MinFastIn();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028565)]
        void set_MinFastIn([In, Out] ref byte p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028564)]
        bool get_NLPAutoProtect();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028564)]
        void set_NLPAutoProtect([In, Out] ref bool p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028563)]
        byte get_NLPPercentValue();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028563)]
        void set_NLPPercentValue([In, Out] ref byte p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028562)]
        int get_NLPStartValue();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028562)]
        void set_NLPStartValue([In, Out] ref int p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028561)]
        bool get_NoteLevelProtection();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028561)]
        void set_NoteLevelProtection([In, Out] ref bool p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028560)]
        int get_PayoutInterval();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028560)]
        void set_PayoutInterval([In, Out] ref int p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028559)]
        bool get_RejectIfClosed();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028559)]
        void set_RejectIfClosed([In, Out] ref bool p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028558)]
        byte get_CoinsLowLevel();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028558)]
        void set_CoinsLowLevel([In, Out] ref byte p0);

        /// <summary>
        /// CurrentOperation is a read-only byte, the same width as the Operation arguments taken by
        /// DiscardOperation, TargetValue, ValueIN and GetLastIN.
        /// </summary>
        [DispId(1745028557)]
        byte CurrentOperation { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028557)] get; }

        [DispId(1745028556)]
        LC_DeviceType DeviceType { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028556)] get; }

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028555)]
        byte get_BarCodeLength();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1745028555)]
        void set_BarCodeLength([In, Out] ref byte p0);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810931)]
        bool RejectPending();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810932)]
        bool AcceptPending();

        /// <summary>
        /// CriticalBehavior is the only property here that declares both accessors. Its setter
        /// takes the value as a plain [In] argument rather than by ref, so C# assigns it with
        /// ordinary property syntax, unlike the get_/set_ pairs.
        /// </summary>
        [DispId(1745028661)]
        byte CriticalBehavior { [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028661)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(1745028661)] [param: In] set; }

        /// <summary>
        /// Each date and time component is a separate 16-bit short. The managed side applies no
        /// range check, so any value from -32768 to 32767 is forwarded unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810960)]
        bool SetDateTime([In] short Year, [In] short Month, [In] short Day, [In] short Hour, [In] short Minute, [In] short Second);

        /// <summary>
        /// All ten arguments are in/out. One call returns six strings, the DHCP flag and three ints
        /// through the caller's variables, and SetNetworkParams takes the same ten values by value
        /// in the same order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810987)]
        bool GetNetworkParams([In, Out, MarshalAs(UnmanagedType.BStr)] ref string HostName, [In, Out] ref bool DHCPEnabled, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string IP, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Gateway, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Mask, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DNS1, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DNS2, [In, Out] ref int MasterPort, [In, Out] ref int OfficePort, [In, Out] ref int Seed);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610810988)]
        bool SetNetworkParams([In, MarshalAs(UnmanagedType.BStr)] string HostName, [In] bool DHCPEnabled, [In, MarshalAs(UnmanagedType.BStr)] string IP, [In, MarshalAs(UnmanagedType.BStr)] string Gateway, [In, MarshalAs(UnmanagedType.BStr)] string Mask, [In, MarshalAs(UnmanagedType.BStr)] string DNS1, [In, MarshalAs(UnmanagedType.BStr)] string DNS2, [In] int MasterPort, [In] int OfficePort, [In] int Seed);

        /// <summary>
        /// EmptyCashBoxEx takes an LC_CashBoxes value, a different type from the LC_CashBox taken
        /// by EmptyCashBox, EmptyDevice and ResetCounter. It holds the final slot, so any member
        /// added later must go after it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610811015)]
        bool EmptyCashBoxEx([In] LC_CashBoxes CashBox);
    }
}
