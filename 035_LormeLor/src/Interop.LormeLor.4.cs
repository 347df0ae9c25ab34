/*
 * Declares the managed view of a COM automation interface for a coin and note handling device.
 * Read-only properties expose connection settings, error state and status. Boolean-returning
 * methods cover actions such as enabling, paying, emptying and updating firmware. Tunable settings
 * appear as get_/set_ method pairs. No managed code runs: every call goes through the runtime's
 * COM interop layer to the object behind the interface. Data crosses the boundary as integers,
 * enums and BSTR strings, and in/out ref parameters carry back results the component writes.
 */
namespace LormeLor {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// The runtime uses this Guid as the interface identifier in QueryInterface when a COM object
    /// is cast to this type, so it must match the identifier the component exposes. If it differs,
    /// the cast throws InvalidCastException.
    /// </summary>
    [Guid("D5B0C69B-20C6-4561-9EED-E78D4C2FB9D6")]
    [ComImport()]
    [TypeLibType(16)]
    public interface ElneNor___v2
    {
        /// <summary>
        /// With ComImport and no InterfaceType attribute the interface is treated as dual, so the
        /// order of declaration fixes each member's vtable slot. Keep every property, accessor and
        /// method in exactly this order: inserting, removing or reordering one shifts all later
        /// slots, and calls then reach the wrong native function. The DispId values serve
        /// late-bound IDispatch calls and must match the component's own.
        /// </summary>
        [DispId(1745028584)]
        short HostPort
        {
            // InternalCall leaves the body to the runtime's COM call stub; the accessor has no
            // managed implementation.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028584)]
            get;
        }
        [DispId(1745028583)]
        string HostIP
        {
            // The returned BSTR is converted to a .NET string and the native BSTR is released by
            // the marshaler.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(1745028583)]
            get;
        }
        [DispId(1745028582)]
        short OfficePort
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028582)]
            get;
        }
        /// <summary>
        /// The enum crosses the boundary as its underlying integer value, so its members must use
        /// the numbers the component expects.
        /// </summary>
        [DispId(1745028581)]
        LormeLor.ConnTypes ConnectionType
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028581)]
            get;
        }
        /// <summary>
        /// These read-only properties share names with the parameters of Connect; this interface
        /// offers no setters for them.
        /// </summary>
        [DispId(1745028580)]
        int SecuritySeed
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028580)]
            get;
        }
        /// <summary>
        /// Byte-typed, so the code ranges only 0 to 255; ErrorDescription below carries the
        /// matching text as a BSTR.
        /// </summary>
        [DispId(1745028579)]
        byte ErrorCode
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028579)]
            get;
        }
        [DispId(1745028578)]
        string ErrorDescription
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(1745028578)]
            get;
        }
        /// <summary>
        /// Without PreserveSig, the declared bool is the method's retval, marshaled as
        /// VARIANT_BOOL. A failing HRESULT from the component surfaces as a COMException rather
        /// than as a false result.
        /// </summary>
        [DispId(1610810863)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AbortTimer();
        [DispId(1610810864)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AlternateOperation([In] byte NumOperation);
        [DispId(1610810865)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool CleanBulk([In] bool Complete);
        [DispId(1610810866)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool CloseAll();
        /// <summary>
        /// All four arguments are in/out: the caller's values are sent, and whatever the component
        /// writes is copied back on return. C# requires the variables to be assigned before the
        /// call.
        /// </summary>
        [DispId(1610810867)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool CheckLevels([In, Out] ref bool LowLevelActive, [In, Out] ref bool HopperFull, [In, Out] ref LormeLor.LC_CashBox_State CoinCashBoxState, [In, Out] ref LormeLor.LC_CashBox_State NoteCashBoxState);
        /// <summary>
        /// The path goes in as a BSTR, while the device, firmware version and data set come back
        /// through the three ref arguments.
        /// </summary>
        [DispId(1610810868)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool CheckSmartFirmwareFile([In, MarshalAs(UnmanagedType.BStr)] string FullPathFile, [In, Out] ref LormeLor.LC_Smart_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DataSet);
        /// <summary>
        /// Optional with a default of false, so C# callers may write Disable() and PayBack is then
        /// passed as false.
        /// </summary>
        [DispId(1610810869)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Disable([In, Optional, DefaultParameterValue(false)] bool PayBack);
        /// <summary>
        /// When the argument is omitted, (byte)255 is passed. TargetValue, ValueIN and GetLastIN
        /// use the same default for their Operation parameter.
        /// </summary>
        [DispId(1610810870)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DiscardOperation([In, Optional, DefaultParameterValue((byte)255)] byte Operation);
        [DispId(1610810871)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DiscardPayOperation();
        /// <summary>
        /// Two separate line strings plus an optional font flag that defaults to false when left
        /// out.
        /// </summary>
        [DispId(1610810872)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Display([In, MarshalAs(UnmanagedType.BStr)] string Line1, [In, MarshalAs(UnmanagedType.BStr)] string Line2, [In, Optional, DefaultParameterValue(false)] bool UseBigFont);
        [DispId(1610810873)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool SetDisplayText([In] byte Code, [In, MarshalAs(UnmanagedType.BStr)] string NewText);
        /// <summary>
        /// Paired with GetCCChange below; both are keyed by a country code string, and the getter
        /// returns its int through a ref argument.
        /// </summary>
        [DispId(1610810874)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool SetCCChange([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In] int Change);
        [DispId(1610810875)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCCChange([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, Out] ref int Change);
        /// <summary>
        /// EmptyCashBox and EmptyDevice take the same enum type, while EmptyCashBoxEx at the end of
        /// the interface takes a different one.
        /// </summary>
        [DispId(1610810876)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool EmptyCashBox([In] LormeLor.LC_CashBox Device_ID);
        [DispId(1610810877)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool EmptyDevice([In] LormeLor.LC_CashBox Device_ID);
        /// <summary>
        /// Denominations and counts each travel as a single BSTR; their layout is defined by the
        /// component, not by this declaration.
        /// </summary>
        [DispId(1610810878)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool EmptyDeviceSpecific([In, MarshalAs(UnmanagedType.BStr)] string Denoms, [In, MarshalAs(UnmanagedType.BStr)] string NumberToKeep);
        [DispId(1610810879)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Enable();
        [DispId(1610810880)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool ForceCoinLevel([In] int Value, [In] int Level, [In] bool AddToCurrentLevel);
        /// <summary>
        /// ResetValue is an optional ref argument that defaults to false; Value is written back by
        /// the component.
        /// </summary>
        [DispId(1610810881)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetBrokenCents([In, Out] ref int Value, [In, Out, Optional, DefaultParameterValue(false)] ref bool ResetValue);
        [DispId(1610810882)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCountryCodes([In, Out, MarshalAs(UnmanagedType.BStr)] ref string MainCC, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string OtherCC);
        [DispId(1610810883)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCCDenominations([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Coins, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Notes);
        /// <summary>
        /// All three arguments are in/out, including CountryCode, so the component may overwrite
        /// the caller's country code string.
        /// </summary>
        [DispId(1610810884)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCashBoxLevel([In, Out, MarshalAs(UnmanagedType.BStr)] ref string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        /// <summary>
        /// The Get*Level methods take Values as input only and write Levels back. Their Set*
        /// counterparts, such as SetMaxLevel, take both strings as inputs.
        /// </summary>
        [DispId(1610810885)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCurrentLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(1610810886)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetFirmWareVersion([In] LormeLor.LC_Logical_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DataSet);
        [DispId(1610810887)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool SetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Levels);
        [DispId(1610810888)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetInhibitState([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Inhibits);
        [DispId(1610810889)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(1610810890)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetMaxLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(1610810891)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetCounters([In, Out] ref int CoinCounter, [In, Out] ref int NoteCounter);
        [DispId(1610810892)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool ResetCounter([In] LormeLor.LC_CashBox Device_ID);
        /// <summary>
        /// TestOnly defaults to false when omitted, so a plain Pay(value) call is not a test call;
        /// PaySpecific follows the same pattern.
        /// </summary>
        [DispId(1610810893)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Pay([In] int Value, [In, Optional, DefaultParameterValue(false)] bool TestOnly);
        [DispId(1610810894)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PaySpecific([In, MarshalAs(UnmanagedType.BStr)] string Denoms, [In, MarshalAs(UnmanagedType.BStr)] string NumberOf, [In, Optional, DefaultParameterValue(false)] bool TestOnly);
        [DispId(1610810895)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Reset();
        [DispId(1610810896)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool SetInhibitState([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Inhibits);
        [DispId(1610810897)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool SetMaxLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Levels);
        /// <summary>
        /// Device is an optional ref argument with a default of 0; when supplied, the component can
        /// write a value back into it.
        /// </summary>
        [DispId(1610810898)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool StartUp([In] byte Configuration, [In, Out, Optional, DefaultParameterValue(0)] ref int Device);
        /// <summary>
        /// This property sits between methods because its vtable slot falls here; moving it next to
        /// the other properties would shift the slots after it.
        /// </summary>
        [DispId(1745028577)]
        byte State
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028577)]
            get;
        }
        /// <summary>
        /// Value is in/out, so the caller's variable may hold a different number after the call.
        /// </summary>
        [DispId(1610810899)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool TargetValue([In, Out] ref int Value, [In, Optional, DefaultParameterValue((byte)255)] byte Operation);
        [DispId(1610810900)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Totalize([In] int Total_Value, [In, Optional, DefaultParameterValue(false)] bool AutoClose);
        [DispId(1610810901)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool UpdateSmartFirmware([In, MarshalAs(UnmanagedType.BStr)] string FullPathFile, [In] LormeLor.LC_Smart_Devices Device);
        [DispId(1610810902)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool ValueIN([In, Out] ref int Value, [In, Optional, DefaultParameterValue((byte)255)] byte Operation);
        [DispId(1610810903)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool ValueOUT([In, Out] ref int Value);
        [DispId(1610810904)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool ValueToCashBox([In, Out] ref int Value);
        /// <summary>
        /// The ports are passed as int here, while the HostPort and OfficePort properties read back
        /// as short.
        /// </summary>
        [DispId(1610810905)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Connect([In, MarshalAs(UnmanagedType.BStr)] string HostIP, [In] int HostPort, [In] int OfficePort, [In] LormeLor.ConnTypes ConnectionType, [In] int SecuritySeed);
        /// <summary>
        /// Disconnect and Terminate return nothing, so failure can surface only as a COMException
        /// raised from the HRESULT.
        /// </summary>
        [DispId(1610810906)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Disconnect();
        [DispId(1610810907)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Terminate();
        /// <summary>
        /// The identifier is returned by overwriting the caller's string through the ref argument.
        /// </summary>
        [DispId(1610810914)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetUnikeID([In, Out, MarshalAs(UnmanagedType.BStr)] ref string ID);
        [DispId(1610810916)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool ActivateRefillMode();
        [DispId(1610810917)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool SetLogPath([In, MarshalAs(UnmanagedType.BStr)] string NewPath);
        [DispId(1610810918)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool SetLanguage([In] LormeLor.Idiomas Idioma);
        [DispId(1610810927)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetDevices([In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceList);
        /// <summary>
        /// Three values come back by ref, and Operation is an optional ref byte that defaults to
        /// 255.
        /// </summary>
        [DispId(1610810928)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetLastIN([In, Out, MarshalAs(UnmanagedType.BStr)] ref string CountryCodes, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string AmountsOrDenom, [In, Out] ref bool Detail, [In, Out, Optional, DefaultParameterValue((byte)255)] ref byte Operation);
        /// <summary>
        /// Settings from here on are declared as SpecialName get_/set_ methods sharing one DispId
        /// rather than as C# properties. Their setters take the value by ref, which a property
        /// setter cannot express. Each getter must stay directly before its setter to keep the
        /// vtable order.
        /// </summary>
        [DispId(1745028576)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        byte get_BCMaxCoins();
        /// <summary>
        /// Callers must pass a variable, not a literal, for example byte v = 5; set_BCMaxCoins(ref
        /// v). Because the argument is in/out, the component may also change v.
        /// </summary>
        [DispId(1745028576)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_BCMaxCoins([In, Out] ref byte p0);
        [DispId(1745028575)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        int get_BCMinValue();
        [DispId(1745028575)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_BCMinValue([In, Out] ref int p0);
        [DispId(1745028574)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        bool get_CancelLowLevel();
        [DispId(1745028574)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_CancelLowLevel([In, Out] ref bool p0);
        [DispId(1745028573)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        bool get_CancelValueEvents();
        [DispId(1745028573)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_CancelValueEvents([In, Out] ref bool p0);
        /// <summary>
        /// A plain read-only property, unlike the get_/set_ pairs around it, because it has no
        /// setter.
        /// </summary>
        [DispId(1745028572)]
        byte ConfigID
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028572)]
            get;
        }
        [DispId(1745028571)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        bool get_CoinCashBoxDetect();
        [DispId(1745028571)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_CoinCashBoxDetect([In, Out] ref bool p0);
        [DispId(1745028570)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        bool get_DisableAutoText();
        [DispId(1745028570)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_DisableAutoText([In, Out] ref bool p0);
        /// <summary>
        /// The int-valued settings use get_/set_ pairs in the same way as the byte and bool ones.
        /// </summary>
        [DispId(1745028569)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        int get_LightTime();
        [DispId(1745028569)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_LightTime([In, Out] ref int p0);
        [DispId(1745028568)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        bool get_LogDisable();
        [DispId(1745028568)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_LogDisable([In, Out] ref bool p0);
        [DispId(1745028567)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        byte get_MaxCoins();
        [DispId(1745028567)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_MaxCoins([In, Out] ref byte p0);
        [DispId(1745028566)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        int get_MaxPayout();
        [DispId(1745028566)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_MaxPayout([In, Out] ref int p0);
        [DispId(1745028565)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        byte get_MinFastIn();
        [DispId(1745028565)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_MinFastIn([In, Out] ref byte p0);
        [DispId(1745028564)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        bool get_NLPAutoProtect();
        [DispId(1745028564)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_NLPAutoProtect([In, Out] ref bool p0);
        /// <summary>
        /// Declared as byte, so the type alone limits the value to 0 through 255; any narrower
        /// range is up to the component.
        /// </summary>
        [DispId(1745028563)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        byte get_NLPPercentValue();
        [DispId(1745028563)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_NLPPercentValue([In, Out] ref byte p0);
        [DispId(1745028562)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        int get_NLPStartValue();
        [DispId(1745028562)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_NLPStartValue([In, Out] ref int p0);
        [DispId(1745028561)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        bool get_NoteLevelProtection();
        [DispId(1745028561)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_NoteLevelProtection([In, Out] ref bool p0);
        [DispId(1745028560)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        int get_PayoutInterval();
        [DispId(1745028560)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_PayoutInterval([In, Out] ref int p0);
        [DispId(1745028559)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        bool get_RejectIfClosed();
        [DispId(1745028559)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_RejectIfClosed([In, Out] ref bool p0);
        /// <summary>
        /// This is the last of the by-ref get_/set_ setting pairs before the read-only
        /// CurrentOperation and DeviceType properties.
        /// </summary>
        [DispId(1745028558)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        byte get_CoinsLowLevel();
        [DispId(1745028558)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_CoinsLowLevel([In, Out] ref byte p0);
        [DispId(1745028557)]
        byte CurrentOperation
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028557)]
            get;
        }
        /// <summary>
        /// The device type is returned as an enum, marshaled from its underlying integer.
        /// </summary>
        [DispId(1745028556)]
        LormeLor.LC_DeviceType DeviceType
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028556)]
            get;
        }
        [DispId(1745028555)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        byte get_BarCodeLength();
        [DispId(1745028555)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        void set_BarCodeLength([In, Out] ref byte p0);
        /// <summary>
        /// RejectPending and AcceptPending take no arguments and report their outcome only through
        /// the bool result or an exception.
        /// </summary>
        [DispId(1610810931)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool RejectPending();
        [DispId(1610810932)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AcceptPending();
        /// <summary>
        /// Declared as a real property because its setter takes the value by value ([In]), so
        /// normal assignment works here, unlike the ref-based set_ methods. Its DispId is outside
        /// the descending run of the other properties but must still match the component's.
        /// </summary>
        [DispId(1745028661)]
        byte CriticalBehavior
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028661)]
            get;
            // The [In] on the setter's value marks it as input only; nothing is copied back.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745028661)]
            [param: In]
            set;
        }
        /// <summary>
        /// The six date and time parts are passed as separate shorts; this declaration does no
        /// range checking on them.
        /// </summary>
        [DispId(1610810960)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool SetDateTime([In] short Year, [In] short Month, [In] short Day, [In] short Hour, [In] short Minute, [In] short Second);
        /// <summary>
        /// Ten in/out arguments are all written back by the component, so each must be an assigned
        /// variable before the call.
        /// </summary>
        [DispId(1610810987)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GetNetworkParams([In, Out, MarshalAs(UnmanagedType.BStr)] ref string HostName, [In, Out] ref bool DHCPEnabled, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string IP, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Gateway, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Mask, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DNS1, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DNS2, [In, Out] ref int MasterPort, [In, Out] ref int OfficePort, [In, Out] ref int Seed);
        /// <summary>
        /// The parameter order mirrors GetNetworkParams, so values read there can be edited and
        /// passed back here in the same order.
        /// </summary>
        [DispId(1610810988)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool SetNetworkParams([In, MarshalAs(UnmanagedType.BStr)] string HostName, [In] bool DHCPEnabled, [In, MarshalAs(UnmanagedType.BStr)] string IP, [In, MarshalAs(UnmanagedType.BStr)] string Gateway, [In, MarshalAs(UnmanagedType.BStr)] string Mask, [In, MarshalAs(UnmanagedType.BStr)] string DNS1, [In, MarshalAs(UnmanagedType.BStr)] string DNS2, [In] int MasterPort, [In] int OfficePort, [In] int Seed);
        /// <summary>
        /// This method occupies the last vtable slot; any new member must be added after it so the
        /// existing slots keep their positions.
        /// </summary>
        [DispId(1610811015)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool EmptyCashBoxEx([In] LormeLor.LC_CashBoxes CashBox);
    }
}
