/*
 * Declares the late-bound COM contract for a device-control server and the coclass that .NET code
 * creates to reach it. _ElneNor is a dispatch-only interface, so each call is routed through
 * IDispatch by its DispId rather than by vtable slot. ElneNorClass repeats every member with the
 * same DispId and an extern body, so the runtime forwards each call to the COM object it created
 * from the class GUID. Events travel the other way: the class names __ElneNor as its source
 * interface and exposes the server's callbacks as .NET events. No state is held in these
 * declarations; all of it lives in the COM server behind the object.
 */
namespace LormeLor{
	using System;
	using System.Runtime.InteropServices;
		/// <summary>
		/// The runtime uses this GUID when it asks the COM object for the interface, so the GUID
		/// must match what the server publishes. Because the interface is IDispatch-only, member
		/// order has no effect on binding; only the DispIds and the parameter types do.
		/// </summary>
		[Guid("C4A0CC74-2760-11D0-B4D9-004F49060030")]
		[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _ElneNor
	{
		
		/// <summary>
		/// Every method except Disconnect and Terminate returns bool, marshaled back from a
		/// VARIANT_BOOL. A false return raises no exception, so callers must check each result
		/// themselves.
		/// </summary>
		[DispId(1610810863)]
		bool AbortTimer();
		
		/// <summary>
		/// NumOperation is a byte, so only 0 to 255 can be sent. A caller narrowing an int in
		/// unchecked code wraps silently: 256 becomes 0 and 300 becomes 44.
		/// </summary>
		[DispId(1610810864)]
		bool AlternateOperation([In] System.Byte NumOperation);
		
		[DispId(1610810865)]
		bool CleanBulk([In] bool Complete);
		
		[DispId(1610810866)]
		bool CloseAll();
		
		/// <summary>
		/// All four arguments are in/out by reference. The caller's values are sent, and whatever
		/// the server writes back lands in the caller's variables, so each argument must be an
		/// assignable local, field or array element, never a property or constant.
		/// </summary>
		[DispId(1610810867)]
		bool CheckLevels([In, Out] ref bool LowLevelActive, [In, Out] ref bool HopperFull, [In, Out] ref LC_CashBox_State CoinCashBoxState, [In, Out] ref LC_CashBox_State NoteCashBoxState);
		
		/// <summary>
		/// FullPathFile goes in only. Device, FirmWareVersion and DataSet are ref, so after the
		/// call they hold what the server returned. Each string crosses as a BSTR, and a fresh .NET
		/// string is built from the returned value.
		/// </summary>
		[DispId(1610810868)]
		bool CheckSmartFirmwareFile([In, MarshalAs(UnmanagedType.BStr)]  string FullPathFile, [In, Out] ref  LC_Smart_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DataSet);
		
		/// <summary>
		/// Optional plus DefaultParameterValue lets a C# caller leave PayBack out, in which case
		/// false is sent.
		/// </summary>
		[DispId(1610810869)]
		bool Disable([In, Optional, DefaultParameterValue(false)]  bool PayBack);
		
		/// <summary>
		/// Leaving Operation out sends 255. TargetValue, ValueIN and GetLastIN declare the same
		/// default for their Operation parameter.
		/// </summary>
		[DispId(1610810870)]
		bool DiscardOperation([In, Optional, DefaultParameterValue((System.Byte)255)]  System.Byte Operation);
		
		[DispId(1610810871)]
		bool DiscardPayOperation();
		
		/// <summary>
		/// Line1 and Line2 are separate BSTR arguments. UseBigFont may be omitted, and then false
		/// is sent.
		/// </summary>
		[DispId(1610810872)]
		bool Display([In, MarshalAs(UnmanagedType.BStr)]  string Line1, [In, MarshalAs(UnmanagedType.BStr)]  string Line2, [In, Optional, DefaultParameterValue(false)]  bool UseBigFont);
		
		[DispId(1610810873)]
		bool SetDisplayText([In]  System.Byte Code, [In, MarshalAs(UnmanagedType.BStr)]  string NewText);
		
		[DispId(1610810874)]
		bool SetCCChange([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In]  int Change);
		
		/// <summary>
		/// Takes the same CountryCode and int as SetCCChange, but Change is ref, so the server's
		/// value is written into the caller's variable.
		/// </summary>
		[DispId(1610810875)]
		bool GetCCChange([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In, Out] ref  int Change);
		
		/// <summary>
		/// EmptyCashBox and EmptyDevice take the same LC_CashBox argument type, while
		/// EmptyCashBoxEx at the end takes the distinct LC_CashBoxes type.
		/// </summary>
		[DispId(1610810876)]
		bool EmptyCashBox([In]  LC_CashBox Device_ID);
		
		[DispId(1610810877)]
		bool EmptyDevice([In]  LC_CashBox Device_ID);
		
		[DispId(1610810878)]
		bool EmptyDeviceSpecific([In, MarshalAs(UnmanagedType.BStr)]  string Denoms, [In, MarshalAs(UnmanagedType.BStr)]  string NumberToKeep);
		
		[DispId(1610810879)]
		bool Enable();
		
		/// <summary>
		/// All three arguments are input only. AddToCurrentLevel is passed as given, with no
		/// default.
		/// </summary>
		[DispId(1610810880)]
		bool ForceCoinLevel([In]  int Value, [In]  int Level, [In]  bool AddToCurrentLevel);
		
		/// <summary>
		/// Value and ResetValue are both in/out. ResetValue is also marked optional with a default
		/// of false, and whatever the server leaves in it is copied back to the caller.
		/// </summary>
		[DispId(1610810881)]
		bool GetBrokenCents([In, Out] ref  int Value, [In, Out, Optional, DefaultParameterValue(false)]  ref  bool ResetValue);
		
		[DispId(1610810882)]
		bool GetCountryCodes([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string MainCC, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string OtherCC);
		
		[DispId(1610810883)]
		bool GetCCDenominations([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Coins, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Notes);
		
		/// <summary>
		/// Unlike GetCCDenominations, where CountryCode is input only, here CountryCode, Values and
		/// Levels are all ref, so the server may overwrite each of them.
		/// </summary>
		[DispId(1610810884)]
		bool GetCashBoxLevel([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Levels);
		
		/// <summary>
		/// GetCurrentLevel, GetInhibitState, GetLowLevelNotes and GetMaxLevel share one pattern:
		/// the query string goes in by value and only the result string is ref. The matching Set
		/// methods take every string by value.
		/// </summary>
		[DispId(1610810885)]
		bool GetCurrentLevel([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Levels);
		
		[DispId(1610810886)]
		bool GetFirmWareVersion([In]  LC_Logical_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DataSet);
		
		[DispId(1610810887)]
		bool SetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, MarshalAs(UnmanagedType.BStr)]  string Levels);
		
		[DispId(1610810888)]
		bool GetInhibitState([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Inhibits);
		
		[DispId(1610810889)]
		bool GetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Levels);
		
		[DispId(1610810890)]
		bool GetMaxLevel([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Levels);
		
		/// <summary>
		/// Both counters are ref, so the caller's variables receive the server's counts.
		/// ResetCounter takes an LC_CashBox to choose which one to act on.
		/// </summary>
		[DispId(1610810891)]
		bool GetCounters([In, Out] ref  int CoinCounter, [In, Out] ref  int NoteCounter);
		
		[DispId(1610810892)]
		bool ResetCounter([In]  LC_CashBox Device_ID);
		
		/// <summary>
		/// Value is an int, so amounts are limited to the Int32 range, up to 2147483647.
		/// </summary>
		[DispId(1610810893)]
		bool Pay([In]  int Value,  [In]  bool TestOnly);
		
		[DispId(1610810894)]
		bool PaySpecific([In, MarshalAs(UnmanagedType.BStr)]  string Denoms, [In, MarshalAs(UnmanagedType.BStr)]  string NumberOf,  [In]  bool TestOnly);
		
		[DispId(1610810895)]
		bool Reset();
		
		[DispId(1610810896)]
		bool SetInhibitState([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, MarshalAs(UnmanagedType.BStr)]  string Inhibits);
		
		[DispId(1610810897)]
		bool SetMaxLevel([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, MarshalAs(UnmanagedType.BStr)]  string Levels);
		
		/// <summary>
		/// Configuration is a byte. Device is ref and declares a default of 0, and after the call
		/// it holds what the server wrote back.
		/// </summary>
		[DispId(1610810898)]
		bool StartUp([In]  System.Byte Configuration, [In, Out, Optional, DefaultParameterValue(0)]  ref  int Device);
		
		/// <summary>
		/// Value is ref, so the caller's variable receives the server's value. Operation falls back
		/// to 255 when omitted.
		/// </summary>
		[DispId(1610810899)]
		bool TargetValue([In, Out] ref  int Value, [In, Optional, DefaultParameterValue((System.Byte)255)]  System.Byte Operation);
		
		[DispId(1610810900)]
		bool Totalize([In]  int Total_Value,  [In]  bool AutoClose);
		
		[DispId(1610810901)]
		bool UpdateSmartFirmware([In, MarshalAs(UnmanagedType.BStr)]  string FullPathFile, [In]  LC_Smart_Devices Device);
		
		/// <summary>
		/// ValueIN, ValueOUT and ValueToCashBox each take Value by reference, so the int passed in
		/// is replaced by the server's value on return.
		/// </summary>
		[DispId(1610810902)]
		bool ValueIN([In, Out] ref  int Value, [In, Optional, DefaultParameterValue((System.Byte)255)]  System.Byte Operation);
		
		[DispId(1610810903)]
		bool ValueOUT([In, Out] ref  int Value);
		
		[DispId(1610810904)]
		bool ValueToCashBox([In, Out] ref  int Value);
		
		/// <summary>
		/// HostIP crosses as a BSTR, and the ports and seed as plain ints. Nothing in this
		/// declaration checks their ranges, so any int reaches the server unchanged.
		/// </summary>
		[DispId(1610810905)]
		bool Connect([In, MarshalAs(UnmanagedType.BStr)]  string HostIP, [In]  int HostPort, [In]  int OfficePort, [In]  ConnTypes ConnectionType, [In]  int SecuritySeed);
		
		/// <summary>
		/// Disconnect and Terminate return void, so they give no success flag. A failure HRESULT
		/// from IDispatch still surfaces in .NET as an exception.
		/// </summary>
		[DispId(1610810906)]
		void Disconnect();
		
		[DispId(1610810907)]
		void Terminate();
		
		[DispId(1610810914)]
		bool GetUnikeID([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string ID);
		
		[DispId(1610810916)]
		bool ActivateRefillMode();
		
		[DispId(1610810917)]
		bool SetLogPath([In, MarshalAs(UnmanagedType.BStr)]  string NewPath);
		
		/// <summary>
		/// The language is passed as an Idiomas value, so only values of that enum type compile
		/// here.
		/// </summary>
		[DispId(1610810918)]
		bool SetLanguage([In]  Idiomas Idioma);
		
		/// <summary>
		/// DeviceList is ref, so the caller receives the server's string in the variable it passed.
		/// </summary>
		[DispId(1610810927)]
		bool GetDevices([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DeviceList);
		
		/// <summary>
		/// All four parameters are ref, including Operation, which also declares 255 as its
		/// default. The server may therefore overwrite Operation as well as the three result
		/// values.
		/// </summary>
		[DispId(1610810928)]
		bool GetLastIN([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string CountryCodes, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string AmountsOrDenom, [In, Out] ref  bool Detail, [In, Out, Optional, DefaultParameterValue((System.Byte)255)]  ref  System.Byte Operation);
		
		/// <summary>
		/// Properties are reached through IDispatch with a property-get or property-put flag, so a
		/// get and a set share one DispId.
		/// </summary>
		[DispId(1745028576)]
		System.Byte BCMaxCoins{get; set;}
		
		[DispId(1745028575)]
		int BCMinValue{get; set;}
		
		[DispId(1745028574)]
		bool CancelLowLevel{get; set;}
		
		[DispId(1745028573)]
		bool CancelValueEvents{get; set;}
		
		[DispId(1745028571)]
		bool CoinCashBoxDetect{get; set;}
		
		[DispId(1745028570)]
		bool DisableAutoText{get; set;}
		
		[DispId(1745028569)]
		int LightTime{get; set;}
		
		[DispId(1745028568)]
		bool LogDisable{get; set;}
		
		/// <summary>
		/// A byte property, so reads and writes range from 0 to 255.
		/// </summary>
		[DispId(1745028567)]
		System.Byte MaxCoins{get; set;}
		
		[DispId(1745028566)]
		int MaxPayout{get; set;}
		
		[DispId(1745028565)]
		System.Byte MinFastIn{get; set;}
		
		[DispId(1745028564)]
		bool NLPAutoProtect{get; set;}
		
		/// <summary>
		/// The byte type admits 0 to 255, and nothing in this declaration narrows it further.
		/// </summary>
		[DispId(1745028563)]
		System.Byte NLPPercentValue{get; set;}
		
		[DispId(1745028562)]
		int NLPStartValue{get; set;}
		
		[DispId(1745028561)]
		bool NoteLevelProtection{get; set;}
		
		[DispId(1745028560)]
		int PayoutInterval{get; set;}
		
		[DispId(1745028559)]
		bool RejectIfClosed{get; set;}
		
		[DispId(1745028558)]
		System.Byte CoinsLowLevel{get; set;}
		
		[DispId(1745028555)]
		System.Byte BarCodeLength{get; set;}
		
		/// <summary>
		/// RejectPending and AcceptPending take no arguments and report only through their bool
		/// result.
		/// </summary>
		[DispId(1610810931)]
		bool RejectPending();
		
		[DispId(1610810932)]
		bool AcceptPending();
		
		/// <summary>
		/// Six shorts, each able to carry -32768 to 32767. No date check happens here, so
		/// out-of-range parts reach the server as given.
		/// </summary>
		[DispId(1610810960)]
		bool SetDateTime([In]  short Year, [In]  short Month, [In]  short Day, [In]  short Hour, [In]  short Minute, [In]  short Second);
		
		/// <summary>
		/// All ten values are ref and come back from the server in place.
		/// </summary>
		[DispId(1610810987)]
		bool GetNetworkParams([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string HostName, [In, Out] ref  bool DHCPEnabled, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string IP, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Gateway, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Mask, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DNS1, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DNS2, [In, Out] ref  int MasterPort, [In, Out] ref  int OfficePort, [In, Out] ref  int Seed);
		
		/// <summary>
		/// Takes the same ten values, in the same order, as GetNetworkParams but by value.
		/// Variables filled by a Get call can therefore be edited and passed straight back.
		/// </summary>
		[DispId(1610810988)]
		bool SetNetworkParams([In, MarshalAs(UnmanagedType.BStr)]  string HostName,  [In]  bool DHCPEnabled, [In, MarshalAs(UnmanagedType.BStr)]  string IP, [In, MarshalAs(UnmanagedType.BStr)]  string Gateway, [In, MarshalAs(UnmanagedType.BStr)]  string Mask, [In, MarshalAs(UnmanagedType.BStr)]  string DNS1, [In, MarshalAs(UnmanagedType.BStr)]  string DNS2,  [In]  int MasterPort,  [In]  int OfficePort,  [In]  int Seed);
		
		/// <summary>
		/// Takes an LC_CashBoxes value rather than the LC_CashBox used by EmptyCashBox.
		/// </summary>
		[DispId(1610811015)]
		bool EmptyCashBoxEx([In]  LC_CashBoxes CashBox);
	}

	/// <summary>
	/// Because the class is ComImport with this GUID, writing new ElneNorClass() makes the runtime
	/// activate the registered COM server; if none is registered, construction throws.
	/// ClassInterfaceType.None means no extra class interface is generated, so the server's members
	/// are reached only through _ElneNor, ElneNor and the event interface. ComSourceInterfaces
	/// names __ElneNor as the outgoing interface whose callbacks feed the events declared at the
	/// end.
	/// </summary>
	[Guid("4FCABF45-2683-4694-B540-FA5CEB333065")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComSourceInterfaces(typeof(__ElneNor))]
	[ComImport]
	public class ElneNorClass : _ElneNor, ElneNor, __ElneNor_Event
	{
		/// <summary>
		/// Each extern member repeats the DispId of its _ElneNor counterpart, so a call through the
		/// class and a call through the interface reach the same server member. Changing a DispId
		/// on one side only would send the two paths to different members.
		/// </summary>
		[DispId(1610810863)]
		public virtual extern  bool AbortTimer();
		[DispId(1610810864)]
		public virtual extern  bool AlternateOperation([In] System.Byte NumOperation);
		[DispId(1610810865)]
		public virtual extern  bool CleanBulk([In] bool Complete);
		[DispId(1610810866)]
		public virtual extern  bool CloseAll();
		/// <summary>
		/// Ref semantics match the interface: the four variables are overwritten with the server's
		/// results.
		/// </summary>
		[DispId(1610810867)]
		public virtual extern  bool CheckLevels([In, Out] ref bool LowLevelActive, [In, Out] ref bool HopperFull, [In, Out] ref LC_CashBox_State CoinCashBoxState, [In, Out] ref LC_CashBox_State NoteCashBoxState);
		[DispId(1610810868)]
		public virtual extern  bool CheckSmartFirmwareFile([In, MarshalAs(UnmanagedType.BStr)]  string FullPathFile, [In, Out] ref  LC_Smart_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DataSet);
		[DispId(1610810869)]
		public virtual extern  bool Disable([In, Optional, DefaultParameterValue(false)]  bool PayBack);
		[DispId(1610810870)]
		public virtual extern  bool DiscardOperation([In, Optional, DefaultParameterValue((System.Byte)255)]  System.Byte Operation);
		[DispId(1610810871)]
		public virtual extern  bool DiscardPayOperation();
		[DispId(1610810872)]
		public virtual extern  bool Display([In, MarshalAs(UnmanagedType.BStr)]  string Line1, [In, MarshalAs(UnmanagedType.BStr)]  string Line2, [In, Optional, DefaultParameterValue(false)]  bool UseBigFont);
		[DispId(1610810873)]
		public virtual extern  bool SetDisplayText([In]  System.Byte Code, [In, MarshalAs(UnmanagedType.BStr)]  string NewText);
		[DispId(1610810874)]
		public virtual extern  bool SetCCChange([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In]  int Change);
		[DispId(1610810875)]
		public virtual extern  bool GetCCChange([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In, Out] ref  int Change);
		[DispId(1610810876)]
		public virtual extern  bool EmptyCashBox([In]  LC_CashBox Device_ID);
		[DispId(1610810877)]
		public virtual extern  bool EmptyDevice([In]  LC_CashBox Device_ID);
		[DispId(1610810878)]
		public virtual extern  bool EmptyDeviceSpecific([In, MarshalAs(UnmanagedType.BStr)]  string Denoms, [In, MarshalAs(UnmanagedType.BStr)]  string NumberToKeep);
		[DispId(1610810879)]
		public virtual extern  bool Enable();
		[DispId(1610810880)]
		public virtual extern  bool ForceCoinLevel([In]  int Value, [In]  int Level, [In]  bool AddToCurrentLevel);
		/// <summary>
		/// Value and ResetValue are written back to the caller, exactly as through the interface.
		/// </summary>
		[DispId(1610810881)]
		public virtual extern  bool GetBrokenCents([In, Out] ref  int Value, [In, Out, Optional, DefaultParameterValue(false)]  ref  bool ResetValue);
		[DispId(1610810882)]
		public virtual extern  bool GetCountryCodes([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string MainCC, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string OtherCC);
		[DispId(1610810883)]
		public virtual extern  bool GetCCDenominations([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Coins, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Notes);
		[DispId(1610810884)]
		public virtual extern  bool GetCashBoxLevel([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string CountryCode, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Levels);
		[DispId(1610810885)]
		public virtual extern  bool GetCurrentLevel([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Levels);
		[DispId(1610810886)]
		public virtual extern  bool GetFirmWareVersion([In]  LC_Logical_Devices Device, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string FirmWareVersion, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DataSet);
		[DispId(1610810887)]
		public virtual extern  bool SetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, MarshalAs(UnmanagedType.BStr)]  string Levels);
		[DispId(1610810888)]
		public virtual extern  bool GetInhibitState([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Inhibits);
		[DispId(1610810889)]
		public virtual extern  bool GetLowLevelNotes([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Levels);
		[DispId(1610810890)]
		public virtual extern  bool GetMaxLevel([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Levels);
		[DispId(1610810891)]
		public virtual extern  bool GetCounters([In, Out] ref  int CoinCounter, [In, Out] ref  int NoteCounter);
		[DispId(1610810892)]
		public virtual extern  bool ResetCounter([In]  LC_CashBox Device_ID);
		/// <summary>
		/// Here TestOnly has a default of false, so callers through the class may leave it out; the
		/// _ElneNor declaration has no default, so callers through the interface must pass it.
		/// </summary>
		[DispId(1610810893)]
		public virtual extern  bool Pay([In]  int Value,  [In, Optional, DefaultParameterValue(false)]  bool TestOnly);
		/// <summary>
		/// TestOnly is optional here but required on the _ElneNor declaration, as with Pay.
		/// </summary>
		[DispId(1610810894)]
		public virtual extern  bool PaySpecific([In, MarshalAs(UnmanagedType.BStr)]  string Denoms, [In, MarshalAs(UnmanagedType.BStr)]  string NumberOf,  [In, Optional, DefaultParameterValue(false)]  bool TestOnly);
		[DispId(1610810895)]
		public virtual extern  bool Reset();
		[DispId(1610810896)]
		public virtual extern  bool SetInhibitState([In, MarshalAs(UnmanagedType.BStr)]  string CountryCode, [In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, MarshalAs(UnmanagedType.BStr)]  string Inhibits);
		[DispId(1610810897)]
		public virtual extern  bool SetMaxLevel([In, MarshalAs(UnmanagedType.BStr)]  string Values, [In, MarshalAs(UnmanagedType.BStr)]  string Levels);
		/// <summary>
		/// Device keeps the declared default of 0 and is still copied back after the call.
		/// </summary>
		[DispId(1610810898)]
		public virtual extern  bool StartUp([In]  System.Byte Configuration, [In, Out, Optional, DefaultParameterValue(0)]  ref  int Device);
		[DispId(1610810899)]
		public virtual extern  bool TargetValue([In, Out] ref  int Value, [In, Optional, DefaultParameterValue((System.Byte)255)]  System.Byte Operation);
		/// <summary>
		/// AutoClose defaults to false on the class but must be given explicitly when calling
		/// through _ElneNor.
		/// </summary>
		[DispId(1610810900)]
		public virtual extern  bool Totalize([In]  int Total_Value,  [In, Optional, DefaultParameterValue(false)]  bool AutoClose);
		[DispId(1610810901)]
		public virtual extern  bool UpdateSmartFirmware([In, MarshalAs(UnmanagedType.BStr)]  string FullPathFile, [In]  LC_Smart_Devices Device);
		/// <summary>
		/// This is the method; the event tied to __ElneNor_ValueINEventHandler appears near the end
		/// under a different name.
		/// </summary>
		[DispId(1610810902)]
		public virtual extern  bool ValueIN([In, Out] ref  int Value, [In, Optional, DefaultParameterValue((System.Byte)255)]  System.Byte Operation);
		[DispId(1610810903)]
		public virtual extern  bool ValueOUT([In, Out] ref  int Value);
		[DispId(1610810904)]
		public virtual extern  bool ValueToCashBox([In, Out] ref  int Value);
		[DispId(1610810905)]
		public virtual extern  bool Connect([In, MarshalAs(UnmanagedType.BStr)]  string HostIP, [In]  int HostPort, [In]  int OfficePort, [In]  ConnTypes ConnectionType, [In]  int SecuritySeed);
		/// <summary>
		/// Returns void here as on the interface, so only an exception signals failure.
		/// </summary>
		[DispId(1610810906)]
		public virtual extern  void Disconnect();
		[DispId(1610810907)]
		public virtual extern  void Terminate();
		[DispId(1610810914)]
		public virtual extern  bool GetUnikeID([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string ID);
		[DispId(1610810916)]
		public virtual extern  bool ActivateRefillMode();
		[DispId(1610810917)]
		public virtual extern  bool SetLogPath([In, MarshalAs(UnmanagedType.BStr)]  string NewPath);
		[DispId(1610810918)]
		public virtual extern  bool SetLanguage([In]  Idiomas Idioma);
		[DispId(1610810927)]
		public virtual extern  bool GetDevices([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DeviceList);
		[DispId(1610810928)]
		public virtual extern  bool GetLastIN([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string CountryCodes, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string AmountsOrDenom, [In, Out] ref  bool Detail, [In, Out, Optional, DefaultParameterValue((System.Byte)255)]  ref  System.Byte Operation);
		/// <summary>
		/// The property and both accessors carry the same DispId, so a read and a write reach the
		/// one dispatch member and are told apart by the get or put flag.
		/// </summary>
		[DispId(1745028576)]
		public virtual extern  System.Byte BCMaxCoins{[DispId(1745028576)]get; [DispId(1745028576)]set;}
	
		[DispId(1745028575)]
		public virtual extern  int BCMinValue{[DispId(1745028575)]get; [DispId(1745028575)]set;}
	
		[DispId(1745028574)]
		public virtual extern  bool CancelLowLevel{[DispId(1745028574)]get; [DispId(1745028574)]set;}
	
		[DispId(1745028573)]
		public virtual extern  bool CancelValueEvents{[DispId(1745028573)]get; [DispId(1745028573)]set;}
	
		[DispId(1745028571)]
		public virtual extern  bool CoinCashBoxDetect{[DispId(1745028571)]get; [DispId(1745028571)]set;}
	
		[DispId(1745028570)]
		public virtual extern  bool DisableAutoText{[DispId(1745028570)]get; [DispId(1745028570)]set;}
	
		[DispId(1745028569)]
		public virtual extern  int LightTime{[DispId(1745028569)]get; [DispId(1745028569)]set;}
	
		[DispId(1745028568)]
		public virtual extern  bool LogDisable{[DispId(1745028568)]get; [DispId(1745028568)]set;}
	
		[DispId(1745028567)]
		public virtual extern  System.Byte MaxCoins{[DispId(1745028567)]get; [DispId(1745028567)]set;}
	
		/// <summary>
		/// An int property, so values span the Int32 range, with no limit declared here.
		/// </summary>
		[DispId(1745028566)]
		public virtual extern  int MaxPayout{[DispId(1745028566)]get; [DispId(1745028566)]set;}
	
		[DispId(1745028565)]
		public virtual extern  System.Byte MinFastIn{[DispId(1745028565)]get; [DispId(1745028565)]set;}
	
		[DispId(1745028564)]
		public virtual extern  bool NLPAutoProtect{[DispId(1745028564)]get; [DispId(1745028564)]set;}
	
		[DispId(1745028563)]
		public virtual extern  System.Byte NLPPercentValue{[DispId(1745028563)]get; [DispId(1745028563)]set;}
	
		[DispId(1745028562)]
		public virtual extern  int NLPStartValue{[DispId(1745028562)]get; [DispId(1745028562)]set;}
	
		[DispId(1745028561)]
		public virtual extern  bool NoteLevelProtection{[DispId(1745028561)]get; [DispId(1745028561)]set;}
	
		[DispId(1745028560)]
		public virtual extern  int PayoutInterval{[DispId(1745028560)]get; [DispId(1745028560)]set;}
	
		[DispId(1745028559)]
		public virtual extern  bool RejectIfClosed{[DispId(1745028559)]get; [DispId(1745028559)]set;}
	
		[DispId(1745028558)]
		public virtual extern  System.Byte CoinsLowLevel{[DispId(1745028558)]get; [DispId(1745028558)]set;}
	
		[DispId(1745028555)]
		public virtual extern  System.Byte BarCodeLength{[DispId(1745028555)]get; [DispId(1745028555)]set;}
	
		[DispId(1610810931)]
		public virtual extern  bool RejectPending();
		[DispId(1610810932)]
		public virtual extern  bool AcceptPending();
		/// <summary>
		/// System.Int16 is the same type as the short used in the interface, so the two signatures
		/// match exactly.
		/// </summary>
		[DispId(1610810960)]
		public virtual extern  bool SetDateTime([In]  System.Int16 Year, [In]  System.Int16 Month, [In]  System.Int16 Day, [In]  System.Int16 Hour, [In]  System.Int16 Minute, [In]  System.Int16 Second);
		[DispId(1610810987)]
		public virtual extern  bool GetNetworkParams([In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string HostName, [In, Out] ref  bool DHCPEnabled, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string IP, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Gateway, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string Mask, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DNS1, [In, Out, MarshalAs(UnmanagedType.BStr)]  ref  string DNS2, [In, Out] ref  int MasterPort, [In, Out] ref  int OfficePort, [In, Out] ref  int Seed);
		[DispId(1610810988)]
		public virtual extern  bool SetNetworkParams([In, MarshalAs(UnmanagedType.BStr)]  string HostName,  [In]  bool DHCPEnabled, [In, MarshalAs(UnmanagedType.BStr)]  string IP, [In, MarshalAs(UnmanagedType.BStr)]  string Gateway, [In, MarshalAs(UnmanagedType.BStr)]  string Mask, [In, MarshalAs(UnmanagedType.BStr)]  string DNS1, [In, MarshalAs(UnmanagedType.BStr)]  string DNS2,  [In]  int MasterPort,  [In]  int OfficePort,  [In]  int Seed);
		/// <summary>
		/// EmptyCashBoxEx ends the method list. The events that follow are raised by the server
		/// through the __ElneNor source interface; adding a handler makes the runtime subscribe to
		/// that interface, and removing it unsubscribes.
		/// </summary>
		[DispId(1610811015)]
		public virtual extern  bool EmptyCashBoxEx([In]  LC_CashBoxes CashBox);		public virtual extern event __ElneNor_BarCodeReadEventHandler BarCodeRead;
		public virtual extern event __ElneNor_BarCodeStoredEventHandler BarCodeStored;
		/// <summary>
		/// Disabled is an event, separate from the Disable method above.
		/// </summary>
		public virtual extern event __ElneNor_DisabledEventHandler Disabled;
		public virtual extern event __ElneNor_LowLevelEventHandler LowLevel;
		/// <summary>
		/// The arguments each event delivers are fixed by its delegate type, so handlers must match
		/// that signature.
		/// </summary>
		public virtual extern event __ElneNor_MaxCoinsWarningEventHandler MaxCoinsWarning;
		public virtual extern event __ElneNor_NoteHeldInBezelEventHandler NoteHeldInBezel;
		public virtual extern event __ElneNor_ProcessInterruptedEventHandler ProcessInterrupted;
		public virtual extern event __ElneNor_ProtectedValueNoteEventHandler ProtectedValueNote;
		/// <summary>
		/// As with every event here, a handler added before the server raises it is called once for
		/// each callback.
		/// </summary>
		public virtual extern event __ElneNor_PropertiesChangedRemotelyEventHandler PropertiesChangedRemotely;
		/// <summary>
		/// Raised from the server side, so handlers run on whatever thread delivers the COM
		/// callback.
		/// </summary>
		public virtual extern event __ElneNor_StateChangeEventHandler StateChange;
		/// <summary>
		/// ValueIN is already a method of this class, and a class cannot declare a method and an
		/// event with the same name. This event therefore carries the interface-qualified name, and
		/// code subscribes to it under that name.
		/// </summary>
		public virtual extern event __ElneNor_ValueINEventHandler __ElneNor_Event_ValueIN;
		/// <summary>
		/// Named this way for the same reason: ValueOUT is also a method here.
		/// </summary>
		public virtual extern event __ElneNor_ValueOUTEventHandler __ElneNor_Event_ValueOUT;
		/// <summary>
		/// ValueToCashBox is likewise a method of the class, so its event takes the qualified name.
		/// </summary>
		public virtual extern event __ElneNor_ValueToCashBoxEventHandler __ElneNor_Event_ValueToCashBox;
		/// <summary>
		/// Warning is the last of the fourteen events exposed from the source interface.
		/// </summary>
		public virtual extern event __ElneNor_WarningEventHandler Warning;
	}

}
