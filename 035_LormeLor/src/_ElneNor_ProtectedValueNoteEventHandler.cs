/*
 * Delegate type mirroring ProtectedValueNote: three int amounts followed by an operation byte.
 */
using System.Runtime.InteropServices;
namespace LormeLor
{
[ComVisible(false)]
public delegate void __ElneNor_ProtectedValueNoteEventHandler([In] int Value, [In] int PayoutNeeds, [In] int TotalChange, [In] byte Operation);
}
