/*
 * Declares the COM contract that .NET code uses to drive an external device component, which works
 * with coins, notes, cash boxes and firmware. Calls pass through the runtime's COM marshalling,
 * and strings cross as BSTRs. Most operations return a bool and hand back extra results through
 * ref parameters, so callers must pass initialized variables. Connection settings, error details
 * and state are exposed as read-only properties. Tuning values are exposed as paired get_/set_
 * methods that share a DispId.
 */
namespace LormeLor
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with this Guid binds the interface to an existing COM type instead of defining a
    /// new one. No InterfaceType attribute is given, so the runtime treats the interface as dual
    /// and calls members through their declaration order in the vtable. Reordering, inserting or
    /// removing members shifts every later slot.
    /// </summary>
    [Guid("22075D86-EB3B-4291-B9D2-B16A8A821114"), TypeLibType(TypeLibTypeFlags.FDispatchable), ComImport]
    public interface ElneNor___v1
    {
        /// <summary>
        /// Read-only properties get only a getter here, so .NET code cannot assign them. Each
        /// DispId must match the identifier the COM component publishes for that member.
        /// </summary>
        [DispId(1745028584)]
        short HostPort { get; }
        [DispId(1745028583)]
        string HostIP { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1745028582)]
        short OfficePort { get; }
        [DispId(1745028581)]
        ConnTypes ConnectionType { get; }
        [DispId(1745028580)]
        int SecuritySeed { get; }
        [DispId(1745028579)]
        byte ErrorCode { get; }
        [DispId(1745028578)]
        string ErrorDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// The method block starts here. DispIds in this block run in ascending order, while the
        /// property DispIds above count downward.
        /// </summary>
        [DispId(1610810863)]
        bool AbortTimer();
        [DispId(1610810864)]
        bool AlternateOperation([In] byte NumOperation);
        [DispId(1610810865)]
        bool CleanBulk([In] bool Complete);
        [DispId(1610810866)]
        bool CloseAll();
        /// <summary>
        /// All four arguments are both read and written back, so their values after the call come
        /// from the component, not from the caller.
        /// </summary>
        [DispId(1610810867)]
        bool CheckLevels([In, Out] ref bool LowLevelActive, [In, Out] ref bool HopperFull, [In, Out] ref LC_CashBox_State CoinCashBoxState, [In, Out] ref LC_CashBox_State NoteCashBoxState);
        /// <summary>
        /// FullPathFile is input only. Device, FirmWareVersion and DataSet are written back after
        /// the call.
        /// </summary>
        [DispId(1610810868)]
        bool CheckSmartFirmwareFile([In, MarshalAs(UnmanagedType.BStr)] string FullPathFile, [In, Out] ref LC_Smart_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DataSet);
        [DispId(1610810869)]
        bool Disable([In, Optional, DefaultParameterValue(false)] bool PayBack);
        /// <summary>
        /// If the caller omits Operation, 0xff is sent. TargetValue, ValueIN and GetLastIN use the
        /// same default.
        /// </summary>
        [DispId(1610810870)]
        bool DiscardOperation([In, Optional, DefaultParameterValue((byte) 0xff)] byte Operation);
        [DispId(1610810871)]
        bool DiscardPayOperation();
        [DispId(1610810872)]
        bool Display([In, MarshalAs(UnmanagedType.BStr)] string Line1, [In, MarshalAs(UnmanagedType.BStr)] string Line2, [In, Optional, DefaultParameterValue(false)] bool UseBigFont);
        [DispId(1610810873)]
        bool SetDisplayText([In] byte Code, [In, MarshalAs(UnmanagedType.BStr)] string NewText);
        [DispId(1610810874)]
        bool SetCCChange([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In] int Change);
        [DispId(1610810875)]
        bool GetCCChange([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, Out] ref int Change);
        [DispId(1610810876)]
        bool EmptyCashBox([In] LC_CashBox Device_ID);
        [DispId(1610810877)]
        bool EmptyDevice([In] LC_CashBox Device_ID);
        /// <summary>
        /// Denoms and NumberToKeep are plain BSTRs. This declaration fixes no format for them; that
        /// is left to the component.
        /// </summary>
        [DispId(1610810878)]
        bool EmptyDeviceSpecific([In, MarshalAs(UnmanagedType.BStr)] string Denoms, [In, MarshalAs(UnmanagedType.BStr)] string NumberToKeep);
        [DispId(1610810879)]
        bool Enable();
        [DispId(1610810880)]
        bool ForceCoinLevel([In] int Value, [In] int Level, [In] bool AddToCurrentLevel);
        /// <summary>
        /// ResetValue is an optional ref argument with default false. Value is always written back
        /// by the callee.
        /// </summary>
        [DispId(1610810881)]
        bool GetBrokenCents([In, Out] ref int Value, [In, Out, Optional, DefaultParameterValue(false)] ref bool ResetValue);
        [DispId(1610810882)]
        bool GetCountryCodes([In, Out, MarshalAs(UnmanagedType.BStr)] ref string MainCC, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string OtherCC);
        [DispId(1610810883)]
        bool GetCCDenominations([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Coins, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Notes);
        [DispId(1610810884)]
        bool GetCashBoxLevel([In, Out, MarshalAs(UnmanagedType.BStr)] ref string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(1610810885)]
        bool GetCurrentLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(1610810886)]
        bool GetFirmWareVersion([In] LC_Logical_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DataSet);
        [DispId(1610810887)]
        bool SetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Levels);
        [DispId(1610810888)]
        bool GetInhibitState([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Inhibits);
        [DispId(1610810889)]
        bool GetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(1610810890)]
        bool GetMaxLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Levels);
        [DispId(1610810891)]
        bool GetCounters([In, Out] ref int CoinCounter, [In, Out] ref int NoteCounter);
        [DispId(1610810892)]
        bool ResetCounter([In] LC_CashBox Device_ID);
        /// <summary>
        /// TestOnly defaults to false when omitted, as it does for PaySpecific.
        /// </summary>
        [DispId(1610810893)]
        bool Pay([In] int Value, [In, Optional, DefaultParameterValue(false)] bool TestOnly);
        [DispId(1610810894)]
        bool PaySpecific([In, MarshalAs(UnmanagedType.BStr)] string Denoms, [In, MarshalAs(UnmanagedType.BStr)] string NumberOf, [In, Optional, DefaultParameterValue(false)] bool TestOnly);
        [DispId(1610810895)]
        bool Reset();
        [DispId(1610810896)]
        bool SetInhibitState([In, MarshalAs(UnmanagedType.BStr)] string CountryCode, [In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Inhibits);
        [DispId(1610810897)]
        bool SetMaxLevel([In, MarshalAs(UnmanagedType.BStr)] string Values, [In, MarshalAs(UnmanagedType.BStr)] string Levels);
        /// <summary>
        /// Device is an optional ref argument defaulting to 0, so StartUp can be called with only
        /// Configuration.
        /// </summary>
        [DispId(1610810898)]
        bool StartUp([In] byte Configuration, [In, Out, Optional, DefaultParameterValue(0)] ref int Device);
        [DispId(1745028577)]
        byte State { get; }
        /// <summary>
        /// Value is passed by reference, so whatever the component stores in it replaces the
        /// caller's variable.
        /// </summary>
        [DispId(1610810899)]
        bool TargetValue([In, Out] ref int Value, [In, Optional, DefaultParameterValue((byte) 0xff)] byte Operation);
        [DispId(1610810900)]
        bool Totalize([In] int Total_Value, [In, Optional, DefaultParameterValue(false)] bool AutoClose);
        [DispId(1610810901)]
        bool UpdateSmartFirmware([In, MarshalAs(UnmanagedType.BStr)] string FullPathFile, [In] LC_Smart_Devices Device);
        [DispId(1610810902)]
        bool ValueIN([In, Out] ref int Value, [In, Optional, DefaultParameterValue((byte) 0xff)] byte Operation);
        [DispId(1610810903)]
        bool ValueOUT([In, Out] ref int Value);
        [DispId(1610810904)]
        bool ValueToCashBox([In, Out] ref int Value);
        /// <summary>
        /// The ports are taken as int here, while the HostPort and OfficePort properties return
        /// short. SecuritySeed is int in both places.
        /// </summary>
        [DispId(1610810905)]
        bool Connect([In, MarshalAs(UnmanagedType.BStr)] string HostIP, [In] int HostPort, [In] int OfficePort, [In] ConnTypes ConnectionType, [In] int SecuritySeed);
        /// <summary>
        /// Disconnect and Terminate are the only members declared void. They report nothing back to
        /// the caller.
        /// </summary>
        [DispId(1610810906)]
        void Disconnect();
        [DispId(1610810907)]
        void Terminate();
        /// <summary>
        /// ID is an in/out BSTR, so the caller must supply a string variable to receive it.
        /// </summary>
        [DispId(1610810914)]
        bool GetUnikeID([In, Out, MarshalAs(UnmanagedType.BStr)] ref string ID);
        [DispId(1610810916)]
        bool ActivateRefillMode();
        [DispId(1610810917)]
        bool SetLogPath([In, MarshalAs(UnmanagedType.BStr)] string NewPath);
        [DispId(1610810918)]
        bool SetLanguage([In] Idiomas Idioma);
        [DispId(1610810927)]
        bool GetDevices([In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceList);
        /// <summary>
        /// Three of the four arguments are outputs only in effect; Operation is also in/out, with
        /// 0xff as its default when omitted.
        /// </summary>
        [DispId(1610810928)]
        bool GetLastIN([In, Out, MarshalAs(UnmanagedType.BStr)] ref string CountryCodes, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string AmountsOrDenom, [In, Out] ref bool Detail, [In, Out, Optional, DefaultParameterValue((byte) 0xff)] ref byte Operation);

        /// <summary>
        /// Settings from here on are exposed as explicit get_/set_ method pairs instead of C#
        /// properties. Each getter shares its DispId with the matching setter.
        /// </summary>
        [DispId(1745028576)]
        byte get_BCMaxCoins();
        /// <summary>
        /// The setter receives its value by reference, so a caller must pass a variable rather than
        /// a literal. The same shape applies to every set_ method below.
        /// </summary>
        [DispId(1745028576)]
        void set_BCMaxCoins([In, Out] ref byte value);
        [DispId(1745028575)]
        int get_BCMinValue();
        [DispId(1745028575)]
        void set_BCMinValue([In, Out] ref int value);
        [DispId(1745028574)]
        bool get_CancelLowLevel();
        [DispId(1745028574)]
        void set_CancelLowLevel([In, Out] ref bool value);
        [DispId(1745028573)]
        bool get_CancelValueEvents();
        [DispId(1745028573)]
        void set_CancelValueEvents([In, Out] ref bool value);
        /// <summary>
        /// ConfigID, CurrentOperation and DeviceType sit among the get_/set_ pairs but are declared
        /// as read-only properties, so they have no setter.
        /// </summary>
        [DispId(1745028572)]
        byte ConfigID { get; }
        [DispId(1745028571)]
        bool get_CoinCashBoxDetect();
        [DispId(1745028571)]
        void set_CoinCashBoxDetect([In, Out] ref bool value);
        [DispId(1745028570)]
        bool get_DisableAutoText();
        [DispId(1745028570)]
        void set_DisableAutoText([In, Out] ref bool value);
        [DispId(1745028569)]
        int get_LightTime();
        /// <summary>
        /// LightTime is an int setting, unlike the byte-typed MaxCoins and CoinsLowLevel that
        /// follow.
        /// </summary>
        [DispId(1745028569)]
        void set_LightTime([In, Out] ref int value);
        [DispId(1745028568)]
        bool get_LogDisable();
        [DispId(1745028568)]
        void set_LogDisable([In, Out] ref bool value);
        [DispId(1745028567)]
        byte get_MaxCoins();
        [DispId(1745028567)]
        void set_MaxCoins([In, Out] ref byte value);
        [DispId(1745028566)]
        int get_MaxPayout();
        [DispId(1745028566)]
        void set_MaxPayout([In, Out] ref int value);
        [DispId(1745028565)]
        byte get_MinFastIn();
        [DispId(1745028565)]
        void set_MinFastIn([In, Out] ref byte value);
        [DispId(1745028564)]
        bool get_NLPAutoProtect();
        [DispId(1745028564)]
        void set_NLPAutoProtect([In, Out] ref bool value);
        [DispId(1745028563)]
        byte get_NLPPercentValue();
        [DispId(1745028563)]
        void set_NLPPercentValue([In, Out] ref byte value);
        [DispId(1745028562)]
        int get_NLPStartValue();
        [DispId(1745028562)]
        void set_NLPStartValue([In, Out] ref int value);
        [DispId(1745028561)]
        bool get_NoteLevelProtection();
        [DispId(1745028561)]
        void set_NoteLevelProtection([In, Out] ref bool value);
        [DispId(1745028560)]
        int get_PayoutInterval();
        [DispId(1745028560)]
        void set_PayoutInterval([In, Out] ref int value);
        [DispId(1745028559)]
        bool get_RejectIfClosed();
        [DispId(1745028559)]
        void set_RejectIfClosed([In, Out] ref bool value);
        [DispId(1745028558)]
        byte get_CoinsLowLevel();
        [DispId(1745028558)]
        void set_CoinsLowLevel([In, Out] ref byte value);
        /// <summary>
        /// CurrentOperation is a byte, the same type as the Operation arguments that default to
        /// 0xff.
        /// </summary>
        [DispId(1745028557)]
        byte CurrentOperation { get; }
        [DispId(1745028556)]
        LC_DeviceType DeviceType { get; }
        [DispId(1745028555)]
        byte get_BarCodeLength();
        [DispId(1745028555)]
        void set_BarCodeLength([In, Out] ref byte value);

        /// <summary>
        /// RejectPending and AcceptPending take no arguments and return only the bool result.
        /// </summary>
        [DispId(1610810931)]
        bool RejectPending();
        [DispId(1610810932)]
        bool AcceptPending();
        /// <summary>
        /// CriticalBehavior is the only member declared as a C# property with both accessors. The
        /// setter's value is marked In, so it is passed by value, unlike the ref-based set_
        /// methods.
        /// </summary>
        [DispId(1745028661)]
        byte CriticalBehavior { get; [param: In] set; }
        /// <summary>
        /// All six date and time parts are shorts passed by value. No range check is declared here,
        /// so any checking happens in the component.
        /// </summary>
        [DispId(1610810960)]
        bool SetDateTime([In] short Year, [In] short Month, [In] short Day, [In] short Hour, [In] short Minute, [In] short Second);
        /// <summary>
        /// Ten values are returned through ref parameters, in the same order that SetNetworkParams
        /// takes them. This lets the results of one call be passed straight into the other.
        /// </summary>
        [DispId(1610810987)]
        bool GetNetworkParams([In, Out, MarshalAs(UnmanagedType.BStr)] ref string HostName, [In, Out] ref bool DHCPEnabled, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string IP, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Gateway, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Mask, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DNS1, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DNS2, [In, Out] ref int MasterPort, [In, Out] ref int OfficePort, [In, Out] ref int Seed);
        /// <summary>
        /// SetNetworkParams mirrors GetNetworkParams, but every argument is input only.
        /// </summary>
        [DispId(1610810988)]
        bool SetNetworkParams([In, MarshalAs(UnmanagedType.BStr)] string HostName, [In] bool DHCPEnabled, [In, MarshalAs(UnmanagedType.BStr)] string IP, [In, MarshalAs(UnmanagedType.BStr)] string Gateway, [In, MarshalAs(UnmanagedType.BStr)] string Mask, [In, MarshalAs(UnmanagedType.BStr)] string DNS1, [In, MarshalAs(UnmanagedType.BStr)] string DNS2, [In] int MasterPort, [In] int OfficePort, [In] int Seed);
        /// <summary>
        /// This overload takes LC_CashBoxes, a different enum from the LC_CashBox used by
        /// EmptyCashBox. The two cannot be swapped without a conversion.
        /// </summary>
        [DispId(1610811015)]
        bool EmptyCashBoxEx([In] LC_CashBoxes CashBox);
    }
}
