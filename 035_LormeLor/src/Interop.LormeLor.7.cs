/*
 * Declares the managed view of a dual COM interface for a device component that handles coins,
 * notes, cash boxes, payouts, inhibits, display text, firmware, network settings and the host
 * connection. Callers get an object implementing it from the COM runtime, and every call is
 * marshaled across to that component, so no managed code runs behind these members. Most calls
 * return a bool and pass further results back through ref parameters. Settings are exposed as
 * get_/set_ method pairs that share a DispId rather than as C# properties.
 */
namespace LormeLor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// ComImport makes the runtime route every call to the COM object. The Guid must equal the
    /// interface IID the component implements, or the cast to this interface fails with
    /// InvalidCastException. The TypeLibType value 4304 is 0x10D0, which combines the
    /// TypeLibTypeFlags FHidden, FDual, FNonExtensible and FDispatchable. Members are bound by
    /// vtable slot, so declaration order must follow the component's layout: inserting, removing or
    /// reordering a member moves every later call onto the wrong method.
    /// </summary>
    [ComImport, TypeLibType((short) 4304), Guid("6376082B-36B2-4990-B718-42ACC2B6167C")]
    public interface _ElneNor
    {
        /// <summary>
        /// InternalCall with no body hands the call to the runtime's COM stub, and the DispId fixes
        /// the identifier used by late-bound callers. Without PreserveSig, a failing HRESULT is
        /// thrown as an exception rather than returned, and the declared bool is the COM return
        /// value, marshaled as VARIANT_BOOL by default.
        /// </summary>
        [DispId(0x600305ef), MethodImpl(MethodImplOptions.InternalCall)]
        bool AbortTimer();
        /// <summary>
        /// The operation number is a byte, so only values 0 through 255 can be passed.
        /// </summary>
        [DispId(0x600305f0), MethodImpl(MethodImplOptions.InternalCall)]
        bool AlternateOperation([In] byte NumOperation);
        /// <summary>
        /// Complete is passed by value as a single flag, and the managed side adds no default for
        /// it, so callers must always supply it.
        /// </summary>
        [DispId(0x600305f1), MethodImpl(MethodImplOptions.InternalCall)]
        bool CleanBulk([In] bool Complete);
        [DispId(0x600305f2), MethodImpl(MethodImplOptions.InternalCall)]
        bool CloseAll();
        /// <summary>
        /// All four arguments go in and come back. Callers must initialise them to satisfy C#
        /// definite assignment, then read the component's values from them after the call.
        /// </summary>
        [DispId(0x600305f3), MethodImpl(MethodImplOptions.InternalCall)]
        bool CheckLevels([In, Out] ref bool LowLevelActive, [In, Out] ref bool HopperFull, [In, Out] ref LormeLor.LC_CashBox_State CoinCashBoxState, [In, Out] ref LormeLor.LC_CashBox_State NoteCashBoxState);
        /// <summary>
        /// FullPathFile is sent as a BSTR. Device, FirmWareVersion and DataSet carry values both
        /// ways and hold whatever the component writes into them.
        /// </summary>
        [DispId(0x600305f4), MethodImpl(MethodImplOptions.InternalCall)]
        bool CheckSmartFirmwareFile([In, MarshalAs(UnmanagedType.BStr)] string FullPathFile, [In, Out] ref LormeLor.LC_Smart_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DataSet);
        /// <summary>
        /// If PayBack is omitted, the C# compiler inserts false at the call site from the default
        /// stored in metadata.
        /// </summary>
        [DispId(0x600305f5), MethodImpl(MethodImplOptions.InternalCall)]
        bool Disable([In] bool PayBack = false);
        /// <summary>
        /// Omitting Operation sends 0xff (255), the largest byte value. TargetValue, ValueIN and
        /// GetLastIN use the same default.
        /// </summary>
        [DispId(0x600305f6), MethodImpl(MethodImplOptions.InternalCall)]
        bool DiscardOperation([In] byte Operation = 0xff);
        [DispId(0x600305f7), MethodImpl(MethodImplOptions.InternalCall)]
        bool DiscardPayOperation();
        /// <summary>
        /// The two lines travel as separate BSTRs, and UseBigFont is false when left out.
        /// </summary>
        [DispId(0x600305f8), MethodImpl(MethodImplOptions.InternalCall)]
        bool Display([In, MarshalAs(UnmanagedType.BStr)] string Line1, [In, MarshalAs(UnmanagedType.BStr)] string Line2, [In] bool UseBigFont = false);
        [DispId(0x600305f9), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetDisplayText([In] byte Code, [In, MarshalAs(UnmanagedType.BStr)] string NewText);
        /// <summary>
        /// The country code and amount are sent as a pair. GetCCChange reads the amount back for
        /// the same code through its ref int.
        /// </summary>
        [DispId(0x600305fa), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetCCChange([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In] int Change);
        [DispId(0x600305fb), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCCChange([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, Out] ref int Change);
        [DispId(0x600305fc), MethodImpl(MethodImplOptions.InternalCall)]
        bool EmptyCashBox([In] LormeLor.LC_CashBox Device_ID);
        [DispId(0x600305fd), MethodImpl(MethodImplOptions.InternalCall)]
        bool EmptyDevice([In] LormeLor.LC_CashBox Device_ID);
        /// <summary>
        /// Denoms and NumberToKeep are two parallel strings. Their layout is set by the component,
        /// not by this declaration.
        /// </summary>
        [DispId(0x600305fe), MethodImpl(MethodImplOptions.InternalCall)]
        bool EmptyDeviceSpecific([In, MarshalAs(UnmanagedType.BStr)] string Denoms, [In, MarshalAs(UnmanagedType.BStr)] string NumberToKeep);
        [DispId(0x600305ff), MethodImpl(MethodImplOptions.InternalCall)]
        bool Enable();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030600)]
        bool ForceCoinLevel([In] int Value, [In] int Level, [In] bool AddToCurrentLevel);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030601)]
        bool GetBrokenCents([In, Out] ref int Value, [Optional, DefaultParameterValue(false), In, Out] ref bool ResetValue);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030602)]
        bool GetCountryCodes([In, Out, MarshalAs(UnmanagedType.BStr)] ref string MainCC, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string OtherCC);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030603)]
        bool GetCCDenominations([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Coins, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Notes);
        /// <summary>
        /// All three strings are in/out BSTRs, so the component may replace CountryCode as well as
        /// fill Values and Levels.
        /// </summary>
        [DispId(0x60030604), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCashBoxLevel([In, Out, MarshalAs(UnmanagedType.BStr)] ref string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        /// <summary>
        /// Values is sent in, and Levels is replaced by the string the component returns.
        /// </summary>
        [DispId(0x60030605), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCurrentLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(0x60030606), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetFirmWareVersion([In] LormeLor.LC_Logical_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DataSet);
        [DispId(0x60030607), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Levels);
        [DispId(0x60030608), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetInhibitState([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Inhibits);
        [DispId(0x60030609), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(0x6003060a), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetMaxLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(0x6003060b), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCounters([In, Out] ref int CoinCounter, [In, Out] ref int NoteCounter);
        [DispId(0x6003060c), MethodImpl(MethodImplOptions.InternalCall)]
        bool ResetCounter([In] LormeLor.LC_CashBox Device_ID);
        /// <summary>
        /// Pay(value) alone sends TestOnly as false, from the default stored in metadata.
        /// </summary>
        [DispId(0x6003060d), MethodImpl(MethodImplOptions.InternalCall)]
        bool Pay([In] int Value, [In] bool TestOnly = false);
        /// <summary>
        /// Denoms and NumberOf are parallel strings, as in EmptyDeviceSpecific, and TestOnly again
        /// defaults to false.
        /// </summary>
        [DispId(0x6003060e), MethodImpl(MethodImplOptions.InternalCall)]
        bool PaySpecific([In, MarshalAs(UnmanagedType.BStr)] string Denoms, [In, MarshalAs(UnmanagedType.BStr)] string NumberOf, [In] bool TestOnly = false);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003060f)]
        bool Reset();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030610)]
        bool SetInhibitState([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Inhibits);
        [DispId(0x60030611), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetMaxLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Levels);
        [DispId(0x60030612), MethodImpl(MethodImplOptions.InternalCall)]
        bool StartUp([In] byte Configuration, [In, Out, Optional, DefaultParameterValue(0)] ref int Device);
        [DispId(0x60030613), MethodImpl(MethodImplOptions.InternalCall)]
        bool TargetValue([In, Out] ref int Value, [In] byte Operation = 0xff);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030614)]
        bool Totalize([In] int Total_Value, [In] bool AutoClose = false);
        [DispId(0x60030615), MethodImpl(MethodImplOptions.InternalCall)]
        bool UpdateSmartFirmware([In, MarshalAs(UnmanagedType.BStr)] string FullPathFile, [In] LormeLor.LC_Smart_Devices Device);
        [DispId(0x60030616), MethodImpl(MethodImplOptions.InternalCall)]
        bool ValueIN([In, Out] ref int Value, [In] byte Operation = 0xff);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030617)]
        bool ValueOUT([In, Out] ref int Value);
        [DispId(0x60030618), MethodImpl(MethodImplOptions.InternalCall)]
        bool ValueToCashBox([In, Out] ref int Value);
        /// <summary>
        /// The managed declaration does no range checking, so any int passes through as a port or
        /// seed, and HostIP travels as a BSTR.
        /// </summary>
        [DispId(0x60030619), MethodImpl(MethodImplOptions.InternalCall)]
        bool Connect([In, MarshalAs(UnmanagedType.BStr)] string HostIP, [In] int HostPort, [In] int OfficePort, [In] LormeLor.ConnTypes ConnectionType, [In] int SecuritySeed);
        /// <summary>
        /// Disconnect and Terminate return nothing. Their only failure signal is the exception
        /// raised from a failing HRESULT.
        /// </summary>
        [DispId(0x6003061a), MethodImpl(MethodImplOptions.InternalCall)]
        void Disconnect();
        [DispId(0x6003061b), MethodImpl(MethodImplOptions.InternalCall)]
        void Terminate();
        [DispId(0x60030622), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetUnikeID([In, Out, MarshalAs(UnmanagedType.BStr)] ref string ID);
        [DispId(0x60030624), MethodImpl(MethodImplOptions.InternalCall)]
        bool ActivateRefillMode();
        [DispId(0x60030625), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetLogPath([In, MarshalAs(UnmanagedType.BStr)] string NewPath);
        [DispId(0x60030626), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetLanguage([In] LormeLor.Idiomas Idioma);
        [DispId(0x6003062f), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetDevices([In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceList);
        /// <summary>
        /// The last parameter is an optional ref byte with a recorded default of 0xff.
        /// CountryCodes, AmountsOrDenom and Detail all come back through their refs.
        /// </summary>
        [DispId(0x60030630), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetLastIN([In, Out, MarshalAs(UnmanagedType.BStr)] ref string CountryCodes, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string AmountsOrDenom, [In, Out] ref bool Detail, [In, Out, Optional, DefaultParameterValue((byte) 0xff)] ref byte Operation);
        /// <summary>
        /// Each get_/set_ pair shares one DispId and is marked SpecialName, so COM sees one
        /// property. Because they are declared as methods, C# calls them directly instead of using
        /// property syntax.
        /// </summary>
        [DispId(0x680305e0), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        byte get_BCMaxCoins();
        /// <summary>
        /// The setter takes its value by ref, so the caller must pass a variable, not a literal.
        /// </summary>
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305e0)]
        void set_BCMaxCoins([In, Out] ref byte p0);
        /// <summary>
        /// This getter returns an int, unlike the byte-typed BCMaxCoins above.
        /// </summary>
        [DispId(0x680305df), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        int get_BCMinValue();
        [DispId(0x680305df), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_BCMinValue([In, Out] ref int p0);
        /// <summary>
        /// Boolean settings such as this one use the same VARIANT_BOOL marshaling as the method
        /// returns.
        /// </summary>
        [SpecialName, DispId(0x680305de), MethodImpl(MethodImplOptions.InternalCall)]
        bool get_CancelLowLevel();
        [DispId(0x680305de), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_CancelLowLevel([In, Out] ref bool p0);
        [SpecialName, DispId(0x680305dd), MethodImpl(MethodImplOptions.InternalCall)]
        bool get_CancelValueEvents();
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305dd)]
        void set_CancelValueEvents([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305db), SpecialName]
        bool get_CoinCashBoxDetect();
        [SpecialName, DispId(0x680305db), MethodImpl(MethodImplOptions.InternalCall)]
        void set_CoinCashBoxDetect([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305da), SpecialName]
        bool get_DisableAutoText();
        [DispId(0x680305da), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_DisableAutoText([In, Out] ref bool p0);
        /// <summary>
        /// LightTime is an int, so the full 32-bit signed range can be passed to the setter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305d9), SpecialName]
        int get_LightTime();
        [SpecialName, DispId(0x680305d9), MethodImpl(MethodImplOptions.InternalCall)]
        void set_LightTime([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305d8), SpecialName]
        bool get_LogDisable();
        [DispId(0x680305d8), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_LogDisable([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x680305d7)]
        byte get_MaxCoins();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x680305d7)]
        void set_MaxCoins([In, Out] ref byte p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x680305d6)]
        int get_MaxPayout();
        [SpecialName, DispId(0x680305d6), MethodImpl(MethodImplOptions.InternalCall)]
        void set_MaxPayout([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x680305d5)]
        byte get_MinFastIn();
        [DispId(0x680305d5), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_MinFastIn([In, Out] ref byte p0);
        [DispId(0x680305d4), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        bool get_NLPAutoProtect();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305d4), SpecialName]
        void set_NLPAutoProtect([In, Out] ref bool p0);
        [SpecialName, DispId(0x680305d3), MethodImpl(MethodImplOptions.InternalCall)]
        byte get_NLPPercentValue();
        [DispId(0x680305d3), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_NLPPercentValue([In, Out] ref byte p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305d2), SpecialName]
        int get_NLPStartValue();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305d2), SpecialName]
        void set_NLPStartValue([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305d1), SpecialName]
        bool get_NoteLevelProtection();
        [DispId(0x680305d1), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        void set_NoteLevelProtection([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x680305d0)]
        int get_PayoutInterval();
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305d0)]
        void set_PayoutInterval([In, Out] ref int p0);
        [SpecialName, DispId(0x680305cf), MethodImpl(MethodImplOptions.InternalCall)]
        bool get_RejectIfClosed();
        [DispId(0x680305cf), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_RejectIfClosed([In, Out] ref bool p0);
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x680305ce)]
        byte get_CoinsLowLevel();
        [DispId(0x680305ce), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        void set_CoinsLowLevel([In, Out] ref byte p0);
        [DispId(0x680305cb), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        byte get_BarCodeLength();
        [DispId(0x680305cb), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_BarCodeLength([In, Out] ref byte p0);
        [DispId(0x60030633), MethodImpl(MethodImplOptions.InternalCall)]
        bool RejectPending();
        [DispId(0x60030634), MethodImpl(MethodImplOptions.InternalCall)]
        bool AcceptPending();
        [DispId(0x60030650), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetDateTime([In] short Year, [In] short Month, [In] short Day, [In] short Hour, [In] short Minute, [In] short Second);
        [DispId(0x6003066b), MethodImpl(MethodImplOptions.InternalCall)]
        bool GetNetworkParams([In, Out, MarshalAs(UnmanagedType.BStr)] ref string HostName, [In, Out] ref bool DHCPEnabled, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string IP, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Gateway, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Mask, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DNS1, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DNS2, [In, Out] ref int MasterPort, [In, Out] ref int OfficePort, [In, Out] ref int Seed);
        [DispId(0x6003066c), MethodImpl(MethodImplOptions.InternalCall)]
        bool SetNetworkParams([In, MarshalAs(UnmanagedType.BStr)] string HostName, [In] bool DHCPEnabled, [In, MarshalAs(UnmanagedType.BStr)] string IP, [In, MarshalAs(UnmanagedType.BStr)] string Gateway, [In, MarshalAs(UnmanagedType.BStr)] string Mask, [In, MarshalAs(UnmanagedType.BStr)] string DNS1, [In, MarshalAs(UnmanagedType.BStr)] string DNS2, [In] int MasterPort, [In] int OfficePort, [In] int Seed);
        [DispId(0x60030687), MethodImpl(MethodImplOptions.InternalCall)]
        bool EmptyCashBoxEx([In] LormeLor.LC_CashBoxes CashBox);
    }
}
