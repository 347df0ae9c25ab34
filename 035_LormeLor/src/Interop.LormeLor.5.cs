/*
 * Declares a COM interface that managed code uses to call an external component. Its members are
 * named for a host connection, accepting and paying out values, cash box levels and emptying,
 * display text, firmware files, logging and network settings. No managed logic runs here: every
 * member forwards to the COM object, so any validation, state and results come from the component.
 * A caller gets a COM object, casts it to this interface, then calls members. Most members return
 * a bool and pass extra data back through ref parameters, and ErrorCode and ErrorDescription are
 * the interface's only readers for detail after a false result.
 */
namespace LormeLor {
	
	
	/// <summary>
	/// ComImport with the GUID below makes this an imported interface. Casting a COM object to it
	/// runs QueryInterface with that GUID, so a changed GUID makes the cast throw
	/// InvalidCastException. No InterfaceType attribute is set, so the runtime treats the interface
	/// as dual. Early-bound calls then go through the vtable in declaration order, which means
	/// members must not be reordered, inserted or removed. The TypeLibType value only describes the
	/// type and does not change how calls are made.
	/// </summary>
	[System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(16)))]
	[System.Runtime.InteropServices.GuidAttribute("D5DC1FBC-ED67-4D2F-87B8-46D34276B156")]
	[System.Runtime.InteropServices.ComImportAttribute()]
	public interface ElneNor___v3 {
		
		/// <summary>
		/// Read-only port value, typed short, so it holds only -32768 to 32767. A port above 32767
		/// would read back negative; casting through ushort recovers it. Connect takes the
		/// same-named port as an int. The DispId is the dispatch ID used for late-bound calls
		/// through IDispatch, so it must match the component's number.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028584)]
		short HostPort {
			// The accessor repeats the property's DispId and has no managed body. InternalCall
			// marks that the runtime routes the call to the COM object rather than to managed
			// code.
			[System.Runtime.InteropServices.DispIdAttribute(1745028584)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
		}
		
		/// <summary>
		/// The component returns a BSTR, which the marshaler converts to a .NET string and frees. A
		/// null BSTR arrives as null rather than as an empty string.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028583)]
		string HostIP {
			[System.Runtime.InteropServices.DispIdAttribute(1745028583)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
			get;
		}
		
		/// <summary>
		/// Typed short like HostPort, with the same sign range, while Connect and GetNetworkParams
		/// pass ports as int.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028582)]
		short OfficePort {
			[System.Runtime.InteropServices.DispIdAttribute(1745028582)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
		}
		
		/// <summary>
		/// Returns the same ConnTypes enum that Connect accepts. Enum values are not range-checked
		/// when marshaled, so a number with no named member can still arrive here.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028581)]
		ConnTypes ConnectionType {
			[System.Runtime.InteropServices.DispIdAttribute(1745028581)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
		}
		
		/// <summary>
		/// Same name and int type as Connect's last parameter; GetNetworkParams reports a value
		/// under the name Seed.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028580)]
		int SecuritySeed {
			[System.Runtime.InteropServices.DispIdAttribute(1745028580)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
		}
		
		/// <summary>
		/// A byte, so codes range from 0 to 255. It is read separately from any call, so read it
		/// right after the call whose result it should explain.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028579)]
		byte ErrorCode {
			[System.Runtime.InteropServices.DispIdAttribute(1745028579)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
		}
		
		/// <summary>
		/// Text counterpart of ErrorCode, returned as a BSTR string.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028578)]
		string ErrorDescription {
			[System.Runtime.InteropServices.DispIdAttribute(1745028578)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			[return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
			get;
		}
		
		/// <summary>
		/// No PreserveSig is declared, so a failing HRESULT from the component becomes a
		/// COMException before any bool is seen. Every bool-returning member here therefore has two
		/// failure signals: an exception or a false result.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810863)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool AbortTimer();
		
		/// <summary>
		/// Takes a byte, the same type as the Operation parameters of DiscardOperation,
		/// TargetValue, ValueIN and GetLastIN and as the CurrentOperation property.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810864)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool AlternateOperation(
						[System.Runtime.InteropServices.InAttribute()] byte NumOperation);
		
		/// <summary>
		/// By default, bool parameters and returns on COM interfaces are marshaled as VARIANT_BOOL,
		/// so true and false cross the boundary as -1 and 0.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810865)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool CleanBulk(
						[System.Runtime.InteropServices.InAttribute()] bool Complete);
		
		/// <summary>
		/// Takes no arguments; the bool result and ErrorCode are the only feedback.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810866)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool CloseAll();
		
		/// <summary>
		/// All four parameters are In and Out refs. The caller's current values are sent to the
		/// component, and whatever it writes is copied back into the caller's variables. The coin
		/// and note states share the LC_CashBox_State enum.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810867)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool CheckLevels(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool LowLevelActive, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool HopperFull, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref LC_CashBox_State CoinCashBoxState, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref LC_CashBox_State NoteCashBoxState);
		
		/// <summary>
		/// FullPathFile goes in only. Device, FirmWareVersion and DataSet are refs, so their
		/// initial values are sent too. For ref strings the marshaler builds a BSTR from the
		/// caller's string, then converts and frees whatever BSTR the component leaves there.
		/// UpdateSmartFirmware takes the same path and enum pair, but by value.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810868)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool CheckSmartFirmwareFile(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FullPathFile, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref LC_Smart_Devices Device, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string FirmWareVersion, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string DataSet);
		
		/// <summary>
		/// Optional with a default of false. C# callers and late-bound callers may omit PayBack,
		/// and the component then receives false.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810869)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool Disable(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(false)] bool PayBack);
		
		/// <summary>
		/// When Operation is omitted, the component receives 255. Pass an explicit byte to target a
		/// specific operation value.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810870)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool DiscardOperation(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(((byte)(255)))] byte Operation);
		
		/// <summary>
		/// Parameterless counterpart of DiscardOperation with its own DispId; the two are separate
		/// calls to the component.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810871)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool DiscardPayOperation();
		
		/// <summary>
		/// Both lines are passed as BSTRs without length or character checks on this side, so any
		/// limit is enforced by the component. UseBigFont defaults to false when omitted.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810872)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool Display(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Line1, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Line2, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(false)] bool UseBigFont);
		
		/// <summary>
		/// Pairs a byte code with replacement text. Nothing here restricts which codes are
		/// accepted, so an unknown code can only be rejected by the component.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810873)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool SetDisplayText(
						[System.Runtime.InteropServices.InAttribute()] byte Code, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewText);
		
		/// <summary>
		/// Sends an int for a country code string. GetCCChange reads back by the same kind of key,
		/// so the strings used with the two calls must match exactly for a value to round-trip.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810874)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool SetCCChange(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string CountryCode, 
						[System.Runtime.InteropServices.InAttribute()] int Change);
		
		/// <summary>
		/// CountryCode goes in only, and Change is an In/Out ref whose starting value is sent and
		/// then replaced by what the component writes.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810875)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetCCChange(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string CountryCode, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Change);
		
		/// <summary>
		/// Takes LC_CashBox by value. EmptyDevice and ResetCounter use the same enum, while
		/// EmptyCashBoxEx uses the distinct LC_CashBoxes type.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810876)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool EmptyCashBox(
						[System.Runtime.InteropServices.InAttribute()] LC_CashBox Device_ID);
		
		/// <summary>
		/// Same signature shape as EmptyCashBox but a different DispId and vtable slot, so the two
		/// calls cannot be swapped by passing the same argument.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810877)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool EmptyDevice(
						[System.Runtime.InteropServices.InAttribute()] LC_CashBox Device_ID);
		
		/// <summary>
		/// Both strings pass unchanged as BSTRs. Nothing here checks their format or that they
		/// describe the same number of entries, so those rules live only in the component.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810878)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool EmptyDeviceSpecific(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Denoms, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string NumberToKeep);
		
		/// <summary>
		/// Takes no arguments and pairs by name with Disable, which has an optional PayBack flag.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810879)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool Enable();
		
		/// <summary>
		/// Three in-only values: two ints and a bool that is marshaled as VARIANT_BOOL. The
		/// component sees exactly what is passed, since no range check happens here.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810880)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool ForceCoinLevel(
						[System.Runtime.InteropServices.InAttribute()] int Value, 
						[System.Runtime.InteropServices.InAttribute()] int Level, 
						[System.Runtime.InteropServices.InAttribute()] bool AddToCurrentLevel);
		
		/// <summary>
		/// Value is an In/Out ref. ResetValue is an optional ref defaulting to false, and C# lets
		/// callers omit both the argument and the ref keyword on COM methods; the compiler then
		/// supplies a temporary holding false, and anything written back to it is discarded.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810881)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetBrokenCents(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Value, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(false)] ref bool ResetValue);
		
		/// <summary>
		/// Both outputs are ref BSTR strings. Pass variables, and empty strings are acceptable
		/// inputs, since whatever the component writes replaces them.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810882)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetCountryCodes(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string MainCC, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string OtherCC);
		
		/// <summary>
		/// CountryCode is in-only, while Coins and Notes are refs filled by the component. The
		/// string format of the lists is set by the component alone.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810883)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetCCDenominations(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string CountryCode, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Coins, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Notes);
		
		/// <summary>
		/// All three parameters are In/Out refs, including CountryCode, so the country the caller
		/// sends may be replaced by one the component reports.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810884)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetCashBoxLevel(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string CountryCode, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Values, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Levels);
		
		/// <summary>
		/// Values goes in and Levels comes back through a ref. GetLowLevelNotes and GetMaxLevel
		/// share this shape, and SetLowLevelNotes and SetMaxLevel take both strings as inputs.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810885)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetCurrentLevel(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Values, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Levels);
		
		/// <summary>
		/// Selects the device with LC_Logical_Devices, a different enum from the LC_Smart_Devices
		/// used by the firmware file calls. Values of one type need an explicit cast to be passed
		/// as the other.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810886)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetFirmWareVersion(
						[System.Runtime.InteropServices.InAttribute()] LC_Logical_Devices Device, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string FirmWareVersion, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string DataSet);
		
		/// <summary>
		/// Both strings are in-only. Reading the values back is a separate call to GetLowLevelNotes
		/// with the same Values string.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810887)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool SetLowLevelNotes(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Values, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Levels);
		
		/// <summary>
		/// CountryCode and Values go in and Inhibits comes back, mirroring SetInhibitState's three
		/// in-only strings.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810888)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetInhibitState(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string CountryCode, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Values, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Inhibits);
		
		/// <summary>
		/// Getter half of the SetLowLevelNotes pair, with Levels returned through an In/Out ref
		/// string.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810889)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetLowLevelNotes(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Values, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Levels);
		
		/// <summary>
		/// Getter half of the SetMaxLevel pair, with the same Values-in and Levels-out shape as
		/// GetCurrentLevel.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810890)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetMaxLevel(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Values, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Levels);
		
		/// <summary>
		/// Both counters are In/Out ref ints, so the caller's starting values are sent and then
		/// overwritten by the component.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810891)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetCounters(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int CoinCounter, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int NoteCounter);
		
		/// <summary>
		/// Takes the same LC_CashBox enum as EmptyCashBox and EmptyDevice, so one enum value can
		/// address all three calls.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810892)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool ResetCounter(
						[System.Runtime.InteropServices.InAttribute()] LC_CashBox Device_ID);
		
		/// <summary>
		/// Value is an int passed in only. TestOnly defaults to false when omitted, so a call
		/// without it does not ask for a test-only run.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810893)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool Pay(
						[System.Runtime.InteropServices.InAttribute()] int Value, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(false)] bool TestOnly);
		
		/// <summary>
		/// Same optional TestOnly flag as Pay, with Denoms and NumberOf passed as raw strings whose
		/// pairing and format are checked only by the component.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810894)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool PaySpecific(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Denoms, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string NumberOf, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(false)] bool TestOnly);
		
		/// <summary>
		/// Takes no arguments; no managed state is cleared here, because none is held.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810895)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool Reset();
		
		/// <summary>
		/// Three in-only strings; a call to GetInhibitState with the same CountryCode and Values
		/// reads the result back.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810896)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool SetInhibitState(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string CountryCode, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Values, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Inhibits);
		
		/// <summary>
		/// Setter half of GetMaxLevel, with both lists passed in as BSTR strings.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810897)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool SetMaxLevel(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Values, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Levels);
		
		/// <summary>
		/// Configuration is a byte, the same type as the read-only ConfigID property. Device is an
		/// optional In/Out ref defaulting to 0; if it is omitted, the compiler's temporary receives
		/// any value the component writes, and that value is lost.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810898)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool StartUp(
						[System.Runtime.InteropServices.InAttribute()] byte Configuration, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(((int)(0)))] ref int Device);
		
		/// <summary>
		/// A read-only byte read live from the component on each access, so two reads can differ.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028577)]
		byte State {
			[System.Runtime.InteropServices.DispIdAttribute(1745028577)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
		}
		
		/// <summary>
		/// Value is an In/Out ref filled by the component. Operation defaults to 255 when omitted,
		/// like DiscardOperation and ValueIN.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810899)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool TargetValue(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Value, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(((byte)(255)))] byte Operation);
		
		/// <summary>
		/// Total_Value is an int passed in only, and AutoClose defaults to false when the argument
		/// is omitted.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810900)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool Totalize(
						[System.Runtime.InteropServices.InAttribute()] int Total_Value, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(false)] bool AutoClose);
		
		/// <summary>
		/// Same path and LC_Smart_Devices pair that CheckSmartFirmwareFile reports, but both are
		/// passed by value here, so nothing is written back to the caller.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810901)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool UpdateSmartFirmware(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FullPathFile, 
						[System.Runtime.InteropServices.InAttribute()] LC_Smart_Devices Device);
		
		/// <summary>
		/// Same Value ref and optional Operation byte as TargetValue, with the default also 255.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810902)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool ValueIN(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Value, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(((byte)(255)))] byte Operation);
		
		/// <summary>
		/// Only a Value ref and no Operation selector, unlike ValueIN.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810903)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool ValueOUT(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Value);
		
		/// <summary>
		/// Same single In/Out int shape as ValueOUT, with a separate DispId and vtable slot.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810904)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool ValueToCashBox(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Value);
		
		/// <summary>
		/// Ports and seed are passed as int here, while the matching read-only properties are short
		/// for the ports. Nothing on this side checks the IP string or the port ranges before the
		/// call.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810905)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool Connect(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string HostIP, 
						[System.Runtime.InteropServices.InAttribute()] int HostPort, 
						[System.Runtime.InteropServices.InAttribute()] int OfficePort, 
						[System.Runtime.InteropServices.InAttribute()] ConnTypes ConnectionType, 
						[System.Runtime.InteropServices.InAttribute()] int SecuritySeed);
		
		/// <summary>
		/// Returns void, so the only failure signal is a COMException raised from a failing
		/// HRESULT.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810906)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void Disconnect();
		
		/// <summary>
		/// Also void. After it, further calls depend entirely on how the component handles them.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810907)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		void Terminate();
		
		/// <summary>
		/// ID is an In/Out ref BSTR, so pass a variable; its starting text is sent and then
		/// replaced by the component's value.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810914)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetUnikeID(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string ID);
		
		/// <summary>
		/// Takes no arguments and returns only a bool.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810916)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool ActivateRefillMode();
		
		/// <summary>
		/// NewPath is handed to the component as a BSTR; no path checks run on this side. The
		/// LogDisable accessors are a separate setting.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810917)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool SetLogPath(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewPath);
		
		/// <summary>
		/// Takes the Idiomas enum by value; it is not range-checked when marshaled.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810918)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool SetLanguage(
						[System.Runtime.InteropServices.InAttribute()] Idiomas Idioma);
		
		/// <summary>
		/// DeviceList comes back as a single ref string, and the component alone defines its
		/// layout.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810927)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetDevices(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string DeviceList);
		
		/// <summary>
		/// Three refs are filled by the component, and Operation is an optional ref byte defaulting
		/// to 255. If it is omitted, any value the component writes into it is discarded with the
		/// compiler's temporary.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810928)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetLastIN(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string CountryCodes, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string AmountsOrDenom, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool Detail, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(((byte)(255)))] ref byte Operation);
		
		/// <summary>
		/// This getter and the setter below share one DispId, marking them as a single COM
		/// property. Because they are declared as methods with SpecialName rather than as a C#
		/// property, callers call get_BCMaxCoins and set_BCMaxCoins directly.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028576)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		byte get_BCMaxCoins();
		
		/// <summary>
		/// The new value is passed by In/Out reference, so any change the component makes to it
		/// shows up in the caller's variable after the call.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028576)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_BCMaxCoins(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref byte value);
		
		/// <summary>
		/// An int getter, paired by DispId with set_BCMinValue below; call the methods directly, as
		/// with BCMaxCoins.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028575)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		int get_BCMinValue();
		
		/// <summary>
		/// The setter takes an In/Out int ref, so the caller's variable can come back changed.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028575)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_BCMinValue(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int value);
		
		/// <summary>
		/// A bool getter whose value is marshaled as VARIANT_BOOL, paired with set_CancelLowLevel.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028574)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		bool get_CancelLowLevel();
		
		/// <summary>
		/// Passing the flag by ref means a C# caller must supply a variable, unless it relies on
		/// omitting ref for COM calls, which uses a temporary.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028574)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_CancelLowLevel(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool value);
		
		/// <summary>
		/// A bool getter paired by DispId with set_CancelValueEvents; both are separate vtable
		/// slots.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028573)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		bool get_CancelValueEvents();
		
		/// <summary>
		/// Same ref bool setter shape as set_CancelLowLevel.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028573)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_CancelValueEvents(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool value);
		
		/// <summary>
		/// Unlike its neighbors, this is a real read-only property, so C# property syntax works.
		/// Its byte type matches StartUp's Configuration parameter.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028572)]
		byte ConfigID {
			[System.Runtime.InteropServices.DispIdAttribute(1745028572)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
		}
		
		/// <summary>
		/// A bool getter paired with set_CoinCashBoxDetect through a shared DispId.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028571)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		bool get_CoinCashBoxDetect();
		
		/// <summary>
		/// The setter passes the flag In/Out by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028571)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_CoinCashBoxDetect(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool value);
		
		/// <summary>
		/// A bool getter paired with set_DisableAutoText. It is a separate setting from the
		/// SetDisplayText call.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028570)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		bool get_DisableAutoText();
		
		/// <summary>
		/// The setter for DisableAutoText, passing a ref bool.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028570)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_DisableAutoText(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool value);
		
		/// <summary>
		/// An int getter paired with set_LightTime. The units are defined by the component, not
		/// here.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028569)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		int get_LightTime();
		
		/// <summary>
		/// The setter passes the int by In/Out ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028569)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_LightTime(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int value);
		
		/// <summary>
		/// A bool getter paired with set_LogDisable; SetLogPath is the separate call for the log
		/// location.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028568)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		bool get_LogDisable();
		
		/// <summary>
		/// The setter passes the flag by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028568)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_LogDisable(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool value);
		
		/// <summary>
		/// A byte getter, limited to 0 to 255, and distinct from BCMaxCoins although both are
		/// bytes.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028567)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		byte get_MaxCoins();
		
		/// <summary>
		/// The setter passes the byte by In/Out ref; a value above 255 cannot be expressed.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028567)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_MaxCoins(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref byte value);
		
		/// <summary>
		/// An int getter paired with set_MaxPayout; values are not range-checked on this side.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028566)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		int get_MaxPayout();
		
		/// <summary>
		/// The setter passes the int by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028566)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_MaxPayout(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int value);
		
		/// <summary>
		/// A byte getter paired with set_MinFastIn.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028565)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		byte get_MinFastIn();
		
		/// <summary>
		/// The setter passes the byte by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028565)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_MinFastIn(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref byte value);
		
		/// <summary>
		/// A bool getter; NLPPercentValue and NLPStartValue below share the same prefix but have
		/// their own DispIds.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028564)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		bool get_NLPAutoProtect();
		
		/// <summary>
		/// The setter passes the flag by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028564)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_NLPAutoProtect(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool value);
		
		/// <summary>
		/// A byte getter, so even a percentage-like value is limited to 0 to 255. No 0 to 100 check
		/// happens here.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028563)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		byte get_NLPPercentValue();
		
		/// <summary>
		/// The setter passes the byte by ref; any range rule is enforced only by the component.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028563)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_NLPPercentValue(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref byte value);
		
		/// <summary>
		/// An int getter paired with set_NLPStartValue.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028562)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		int get_NLPStartValue();
		
		/// <summary>
		/// The setter passes the int by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028562)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_NLPStartValue(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int value);
		
		/// <summary>
		/// A bool getter paired with set_NoteLevelProtection.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028561)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		bool get_NoteLevelProtection();
		
		/// <summary>
		/// The setter passes the flag by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028561)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_NoteLevelProtection(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool value);
		
		/// <summary>
		/// An int getter paired with set_PayoutInterval. The units are defined by the component.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028560)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		int get_PayoutInterval();
		
		/// <summary>
		/// The setter passes the int by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028560)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_PayoutInterval(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int value);
		
		/// <summary>
		/// A bool getter paired with set_RejectIfClosed.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028559)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		bool get_RejectIfClosed();
		
		/// <summary>
		/// The setter passes the flag by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028559)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_RejectIfClosed(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool value);
		
		/// <summary>
		/// A byte getter paired with set_CoinsLowLevel, separate from the bool that CheckLevels
		/// reports.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028558)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		byte get_CoinsLowLevel();
		
		/// <summary>
		/// The setter passes the byte by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028558)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_CoinsLowLevel(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref byte value);
		
		/// <summary>
		/// A real read-only byte property, the same type as the Operation arguments elsewhere, and
		/// read live on each access.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028557)]
		byte CurrentOperation {
			[System.Runtime.InteropServices.DispIdAttribute(1745028557)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
		}
		
		/// <summary>
		/// A read-only property of type LC_DeviceType, which is distinct from the logical, smart
		/// and cash box enums used by the methods.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028556)]
		LC_DeviceType DeviceType {
			[System.Runtime.InteropServices.DispIdAttribute(1745028556)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
		}
		
		/// <summary>
		/// A byte getter paired with set_BarCodeLength, so lengths range from 0 to 255.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028555)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		byte get_BarCodeLength();
		
		/// <summary>
		/// The setter passes the byte by ref.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028555)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialNameAttribute()]
		void set_BarCodeLength(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref byte value);
		
		/// <summary>
		/// Takes no arguments; it is the counterpart of AcceptPending below.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810931)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool RejectPending();
		
		/// <summary>
		/// Takes no arguments and returns a bool, matching RejectPending.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810932)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool AcceptPending();
		
		/// <summary>
		/// A true read/write property, unlike the get_ and set_ method pairs, so C# property syntax
		/// works in both directions.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1745028661)]
		byte CriticalBehavior {
			[System.Runtime.InteropServices.DispIdAttribute(1745028661)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			get;
			// The setter takes its value In only, so nothing is copied back to the caller, unlike
			// the ref setters above.
			[System.Runtime.InteropServices.DispIdAttribute(1745028661)]
			[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
			[param: System.Runtime.InteropServices.InAttribute()]
			set;
		}
		
		/// <summary>
		/// Six shorts passed in only. Nothing here checks that they form a valid date or time, so
		/// any validation is done by the component.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810960)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool SetDateTime(
						[System.Runtime.InteropServices.InAttribute()] short Year, 
						[System.Runtime.InteropServices.InAttribute()] short Month, 
						[System.Runtime.InteropServices.InAttribute()] short Day, 
						[System.Runtime.InteropServices.InAttribute()] short Hour, 
						[System.Runtime.InteropServices.InAttribute()] short Minute, 
						[System.Runtime.InteropServices.InAttribute()] short Second);
		
		/// <summary>
		/// Ten In/Out refs, in the same order and with the same types as SetNetworkParams' inputs.
		/// A caller can read the settings, change some, and pass them all back. Ports and seed are
		/// ints here.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810987)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool GetNetworkParams(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string HostName, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref bool DHCPEnabled, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string IP, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Gateway, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Mask, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string DNS1, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string DNS2, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int MasterPort, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int OfficePort, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Seed);
		
		/// <summary>
		/// All ten values go in only, so every field must be supplied even when only one is
		/// changed. Reading them first with GetNetworkParams provides the current values.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610810988)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool SetNetworkParams(
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string HostName, 
						[System.Runtime.InteropServices.InAttribute()] bool DHCPEnabled, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string IP, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Gateway, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Mask, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string DNS1, 
						[System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string DNS2, 
						[System.Runtime.InteropServices.InAttribute()] int MasterPort, 
						[System.Runtime.InteropServices.InAttribute()] int OfficePort, 
						[System.Runtime.InteropServices.InAttribute()] int Seed);
		
		/// <summary>
		/// Takes LC_CashBoxes rather than the LC_CashBox used by EmptyCashBox, so a value of one
		/// enum type needs an explicit cast before it is passed to the other call.
		/// </summary>
		[System.Runtime.InteropServices.DispIdAttribute(1610811015)]
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		bool EmptyCashBoxEx(
						[System.Runtime.InteropServices.InAttribute()] LC_CashBoxes CashBox);
	}
}
