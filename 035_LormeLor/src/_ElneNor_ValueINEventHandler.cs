/*
 * Delegate type mirroring ValueIN; same signature as the ValueOUT and ValueToCashBox delegates.
 */
using System.Runtime.InteropServices;
namespace LormeLor
{
[ComVisible(false)]
public delegate void __ElneNor_ValueINEventHandler([In] int CurrentValue, [In] int target, [In] byte Operation);
}
