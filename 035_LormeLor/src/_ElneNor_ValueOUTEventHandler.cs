/*
 * Delegate type mirroring ValueOUT; same signature as the ValueIN and ValueToCashBox delegates.
 */
using System.Runtime.InteropServices;
namespace LormeLor
{
[ComVisible(false)]
public delegate void __ElneNor_ValueOUTEventHandler([In] int CurrentValue, [In] int target, [In] byte Operation);
}
