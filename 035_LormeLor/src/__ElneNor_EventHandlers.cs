using System.Runtime.InteropServices;
namespace LormeLor
{
/// <summary>
/// Handlers of the events that __ElneNor declares and __ElneNor_SinkHelper raises; each parameter
/// list mirrors its interface member.
/// </summary>
public delegate void __ElneNor_BarCodeReadEventHandler([In, MarshalAs(UnmanagedType.BStr)] string Code);
public delegate void __ElneNor_BarCodeStoredEventHandler([In, MarshalAs(UnmanagedType.BStr)] string Code);
public delegate void __ElneNor_LowLevelEventHandler([In, MarshalAs(UnmanagedType.BStr)] string ValuesInfo, [In, MarshalAs(UnmanagedType.BStr)] string LevelsInfo);
public delegate void __ElneNor_MaxCoinsWarningEventHandler([In, MarshalAs(UnmanagedType.BStr)] string ValuesInfo, [In, MarshalAs(UnmanagedType.BStr)] string NumberInfo);
public delegate void __ElneNor_WarningEventHandler([In] int Code, [In, MarshalAs(UnmanagedType.BStr)] string Description);
}
