/*
 * Delegate type mirroring StateChange; the current state byte comes before the old one.
 */
using System.Runtime.InteropServices;
namespace LormeLor
{
[ComVisible(false)]
public delegate void __ElneNor_StateChangeEventHandler([In] byte CurrentState, [In] byte OldState);
}
