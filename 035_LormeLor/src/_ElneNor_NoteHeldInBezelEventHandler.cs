/*
 * Delegate type mirroring the NoteHeldInBezel dispatch member, taking a single bool flag.
 */
using System.Runtime.InteropServices;
namespace LormeLor
{
[ComVisible(false)]
public delegate void __ElneNor_NoteHeldInBezelEventHandler([In] bool NotePresent);
}
