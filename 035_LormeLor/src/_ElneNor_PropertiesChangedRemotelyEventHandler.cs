/*
 * Parameterless delegate type mirroring the PropertiesChangedRemotely dispatch member, so handlers
 * receive no data.
 */
using System.Runtime.InteropServices;
namespace LormeLor
{
[ComVisible(false)]
public delegate void __ElneNor_PropertiesChangedRemotelyEventHandler();
}
