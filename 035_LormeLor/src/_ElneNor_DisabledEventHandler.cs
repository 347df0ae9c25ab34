/*
 * Delegate type whose signature mirrors the Disabled member of the __ElneNor dispatch interface.
 */
using System.Runtime.InteropServices;
namespace LormeLor
{
[ComVisible(false)]
public delegate void __ElneNor_DisabledEventHandler([In] int ErrorCode, [In, MarshalAs(UnmanagedType.BStr)] string ErrorDescription, [In] int CurrentValue, [In] int TargetValue, [In] byte State, [In] byte Operation);
}
