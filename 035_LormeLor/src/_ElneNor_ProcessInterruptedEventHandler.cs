/*
 * Delegate type mirroring ProcessInterrupted: a state byte, two ints, then an operation byte.
 */
using System.Runtime.InteropServices;
namespace LormeLor
{
[ComVisible(false)]
public delegate void __ElneNor_ProcessInterruptedEventHandler([In] byte State, [In] int Value, [In] int target, [In] byte Operation);
}
