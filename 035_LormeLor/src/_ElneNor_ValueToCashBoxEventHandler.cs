/*
 * Delegate type mirroring ValueToCashBox; same signature as the ValueIN and ValueOUT delegates.
 */
using System.Runtime.InteropServices;
namespace LormeLor
{
[ComVisible(false)]
public delegate void __ElneNor_ValueToCashBoxEventHandler([In] int CurrentValue, [In] int target, [In] byte Operation);
}
