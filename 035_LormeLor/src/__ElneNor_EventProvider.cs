namespace LormeLor
{
    /// <summary>
    /// The events of __ElneNor_Event, each handed to its add_/remove_ method.
    /// </summary>
    internal sealed partial class __ElneNor_EventProvider
    {
        event __ElneNor_BarCodeReadEventHandler __ElneNor_Event.BarCodeRead { add { add_BarCodeRead(value); } remove { remove_BarCodeRead(value); } }
        event __ElneNor_BarCodeStoredEventHandler __ElneNor_Event.BarCodeStored { add { add_BarCodeStored(value); } remove { remove_BarCodeStored(value); } }
        event __ElneNor_DisabledEventHandler __ElneNor_Event.Disabled { add { add_Disabled(value); } remove { remove_Disabled(value); } }
        event __ElneNor_LowLevelEventHandler __ElneNor_Event.LowLevel { add { add_LowLevel(value); } remove { remove_LowLevel(value); } }
        event __ElneNor_MaxCoinsWarningEventHandler __ElneNor_Event.MaxCoinsWarning { add { add_MaxCoinsWarning(value); } remove { remove_MaxCoinsWarning(value); } }
        event __ElneNor_NoteHeldInBezelEventHandler __ElneNor_Event.NoteHeldInBezel { add { add_NoteHeldInBezel(value); } remove { remove_NoteHeldInBezel(value); } }
        event __ElneNor_ProcessInterruptedEventHandler __ElneNor_Event.ProcessInterrupted { add { add_ProcessInterrupted(value); } remove { remove_ProcessInterrupted(value); } }
        event __ElneNor_ProtectedValueNoteEventHandler __ElneNor_Event.ProtectedValueNote { add { add_ProtectedValueNote(value); } remove { remove_ProtectedValueNote(value); } }
        event __ElneNor_PropertiesChangedRemotelyEventHandler __ElneNor_Event.PropertiesChangedRemotely { add { add_PropertiesChangedRemotely(value); } remove { remove_PropertiesChangedRemotely(value); } }
        event __ElneNor_StateChangeEventHandler __ElneNor_Event.StateChange { add { add_StateChange(value); } remove { remove_StateChange(value); } }
        event __ElneNor_ValueINEventHandler __ElneNor_Event.__ElneNor_Event_ValueIN { add { add_ValueIN(value); } remove { remove_ValueIN(value); } }
        event __ElneNor_ValueOUTEventHandler __ElneNor_Event.__ElneNor_Event_ValueOUT { add { add_ValueOUT(value); } remove { remove_ValueOUT(value); } }
        event __ElneNor_ValueToCashBoxEventHandler __ElneNor_Event.__ElneNor_Event_ValueToCashBox { add { add_ValueToCashBox(value); } remove { remove_ValueToCashBox(value); } }
        event __ElneNor_WarningEventHandler __ElneNor_Event.Warning { add { add_Warning(value); } remove { remove_Warning(value); } }
    }
}
