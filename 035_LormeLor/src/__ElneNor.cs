/*
 * Declares a dispatch-only COM interface, identified by its GUID, with fourteen void members that
 * each carry a distinct DispId from 1 to 14. Calls are bound by DispId rather than by member
 * order, so the order of declarations here has no effect. Every member is marked InternalCall, so
 * the runtime supplies the bodies. Strings cross the boundary as BSTRs, and the delegate types
 * alongside mirror several of these member signatures parameter for parameter.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace LormeLor
{


/// <summary>
/// InterfaceType 2 is InterfaceIsIDispatch, so each call goes through IDispatch by DispId, and
/// ComImport ties this declaration to the existing COM interface named by the GUID.
/// </summary>
[ComImport, TypeLibType((short)0x1090), Guid("48269253-B340-4A35-8A0F-6F6E8695BA5A"), InterfaceType((short)2)]
public interface __ElneNor
{
    /// <summary>
    /// The DispIds form the contract, so changing one routes the call to a different member on the
    /// COM side.
    /// </summary>
    [DispId(13)]
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
    void BarCodeRead([In, MarshalAs(UnmanagedType.BStr)] string Code);
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(14)]
    void BarCodeStored([In, MarshalAs(UnmanagedType.BStr)] string Code);
    /// <summary>
    /// Takes the same six parameters, in the same order, as the Disabled delegate type.
    /// </summary>
    [DispId(1)]
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
    void Disabled([In] int ErrorCode, [In, MarshalAs(UnmanagedType.BStr)] string ErrorDescription, [In] int CurrentValue, [In] int TargetValue, [In] byte State, [In] byte Operation);
    /// <summary>
    /// Both arguments arrive as BSTRs, and nothing here interprets their contents.
    /// </summary>
    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
    void LowLevel([In, MarshalAs(UnmanagedType.BStr)] string ValuesInfo, [MarshalAs(UnmanagedType.BStr), In] string LevelsInfo);
    [DispId(9)]
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
    void MaxCoinsWarning([In, MarshalAs(UnmanagedType.BStr)] string ValuesInfo, [MarshalAs(UnmanagedType.BStr), In] string NumberInfo);
    [DispId(12)]
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
    void NoteHeldInBezel([In] bool NotePresent);
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(8)]
    void ProcessInterrupted([In] byte State, [In] int Value, [In] int target, [In] byte Operation);
    [DispId(4)]
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
    void ProtectedValueNote([In] int Value, [In] int PayoutNeeds, [In] int TotalChange, [In] byte Operation);
    [DispId(11)]
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
    void PropertiesChangedRemotely();
    /// <summary>
    /// The current state comes first and the old state second, so swapping them would reverse every
    /// reported transition.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(10)]
    void StateChange([In] byte CurrentState, [In] byte OldState);
    /// <summary>
    /// ValueIN, ValueOUT and ValueToCashBox share one signature and are told apart only by DispIds
    /// 5, 6 and 7.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(5)]
    void ValueIN([In] int CurrentValue, [In] int target, [In] byte Operation);
    [DispId(6)]
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
    void ValueOUT([In] int CurrentValue, [In] int target, [In] byte Operation);
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(7)]
    void ValueToCashBox([In] int CurrentValue, [In] int target, [In] byte Operation);
    /// <summary>
    /// Although it is declared last, this member is numbered 2, because position in this list does
    /// not affect dispatch.
    /// </summary>
    [DispId(2)]
    [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
    void Warning([In] int Code, [In, MarshalAs(UnmanagedType.BStr)] string Description);
}
}
