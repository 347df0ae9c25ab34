namespace LormeLor
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Events of the cash machine as .NET events; ValueIN, ValueOUT and ValueToCashBox take the
    /// __ElneNor_Event_ prefix, as ElneNorClass has methods of those names. The runtime binds a
    /// handler through __ElneNor_EventProvider, which advises the connection point of __ElneNor.
    /// </summary>
    [ComEventInterface(typeof(__ElneNor), typeof(__ElneNor_EventProvider)), ComVisible(false)]
    public interface __ElneNor_Event
    {
        event __ElneNor_BarCodeReadEventHandler BarCodeRead;
        event __ElneNor_BarCodeStoredEventHandler BarCodeStored;
        event __ElneNor_DisabledEventHandler Disabled;
        event __ElneNor_LowLevelEventHandler LowLevel;
        event __ElneNor_MaxCoinsWarningEventHandler MaxCoinsWarning;
        event __ElneNor_NoteHeldInBezelEventHandler NoteHeldInBezel;
        event __ElneNor_ProcessInterruptedEventHandler ProcessInterrupted;
        event __ElneNor_ProtectedValueNoteEventHandler ProtectedValueNote;
        event __ElneNor_PropertiesChangedRemotelyEventHandler PropertiesChangedRemotely;
        event __ElneNor_StateChangeEventHandler StateChange;
        event __ElneNor_ValueINEventHandler __ElneNor_Event_ValueIN;
        event __ElneNor_ValueOUTEventHandler __ElneNor_Event_ValueOUT;
        event __ElneNor_ValueToCashBoxEventHandler __ElneNor_Event_ValueToCashBox;
        event __ElneNor_WarningEventHandler Warning;
    }
}
