/*
 * Receives event callbacks from a COM component through the __ElneNor interface and forwards each
 * one to a matching public delegate field. The fields are public and set nowhere in this class
 * except the constructor, so whatever creates the helper must fill them in before any events reach
 * a handler. Each callback method copies its field into a local, checks it for null and then
 * invokes it. An event with no delegate assigned is silently dropped.
 */
namespace LormeLor
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Implements the __ElneNor event interface so the COM component can call these methods.
    /// ClassInterface None exposes only the __ElneNor methods to COM, and FHidden keeps the type
    /// out of type-library browsers.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __ElneNor_SinkHelper : __ElneNor
    {
        /// <summary>
        /// Holds one delegate per event, and null means no subscriber. A delegate built from
        /// several handlers calls each of them in turn on every event.
        /// </summary>
        public __ElneNor_BarCodeReadEventHandler m_BarCodeReadDelegate;
        public __ElneNor_BarCodeStoredEventHandler m_BarCodeStoredDelegate;
        public __ElneNor_DisabledEventHandler m_DisabledDelegate;
        public __ElneNor_LowLevelEventHandler m_LowLevelDelegate;
        public __ElneNor_MaxCoinsWarningEventHandler m_MaxCoinsWarningDelegate;
        public __ElneNor_NoteHeldInBezelEventHandler m_NoteHeldInBezelDelegate;
        public __ElneNor_ProcessInterruptedEventHandler m_ProcessInterruptedDelegate;
        public __ElneNor_ProtectedValueNoteEventHandler m_ProtectedValueNoteDelegate;
        public __ElneNor_PropertiesChangedRemotelyEventHandler m_PropertiesChangedRemotelyDelegate;
        public __ElneNor_StateChangeEventHandler m_StateChangeDelegate;
        public __ElneNor_ValueINEventHandler m_ValueINDelegate;
        public __ElneNor_ValueOUTEventHandler m_ValueOUTDelegate;
        public __ElneNor_ValueToCashBoxEventHandler m_ValueToCashBoxDelegate;
        public __ElneNor_WarningEventHandler m_WarningDelegate;
        /// <summary>
        /// This class only sets the cookie to zero and never reads it. It is public so other code
        /// can store a value in it.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Only code in the same assembly can construct the helper. Every field starts as null or
        /// zero, so all events are ignored until a delegate is assigned.
        /// </summary>
        internal __ElneNor_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_BarCodeReadDelegate = null;
            this.m_BarCodeStoredDelegate = null;
            this.m_DisabledDelegate = null;
            this.m_LowLevelDelegate = null;
            this.m_MaxCoinsWarningDelegate = null;
            this.m_NoteHeldInBezelDelegate = null;
            this.m_ProcessInterruptedDelegate = null;
            this.m_ProtectedValueNoteDelegate = null;
            this.m_PropertiesChangedRemotelyDelegate = null;
            this.m_StateChangeDelegate = null;
            this.m_ValueINDelegate = null;
            this.m_ValueOUTDelegate = null;
            this.m_ValueToCashBoxDelegate = null;
            this.m_WarningDelegate = null;
        }

        public void BarCodeRead(string barCode)
        {
            // Reading the field once into a local means a concurrent write that sets the field to
            // null between the check and the call cannot turn into a null invocation. The call
            // uses whichever delegate was stored at the moment of the read.
            __ElneNor_BarCodeReadEventHandler del = this.m_BarCodeReadDelegate;
            if (del != null)
            {
                // The argument is passed through unchanged, null included. Any exception a handler
                // throws leaves this method and goes back to the caller.
                del(barCode);
            }
        }

        public void BarCodeStored(string barCode)
        {
            __ElneNor_BarCodeStoredEventHandler del = this.m_BarCodeStoredDelegate;
            if (del != null)
            {
                del(barCode);
            }
        }

        /// <summary>
        /// All six values reach the handler as given, with no check on the code, message or byte
        /// values.
        /// </summary>
        public void Disabled(int code, string message, int first, int second, byte third, byte fourth)
        {
            __ElneNor_DisabledEventHandler del = this.m_DisabledDelegate;
            if (del != null)
            {
                del(code, message, first, second, third, fourth);
            }
        }

        public void LowLevel(string first, string second)
        {
            __ElneNor_LowLevelEventHandler del = this.m_LowLevelDelegate;
            if (del != null)
            {
                del(first, second);
            }
        }

        public void MaxCoinsWarning(string first, string second)
        {
            __ElneNor_MaxCoinsWarningEventHandler del = this.m_MaxCoinsWarningDelegate;
            if (del != null)
            {
                del(first, second);
            }
        }

        /// <summary>
        /// The flag is forwarded as is, so true and false each reach the same handler.
        /// </summary>
        public void NoteHeldInBezel(bool held)
        {
            __ElneNor_NoteHeldInBezelEventHandler del = this.m_NoteHeldInBezelDelegate;
            if (del != null)
            {
                del(held);
            }
        }

        /// <summary>
        /// The two byte arguments can only hold 0 to 255, and they are passed on without
        /// interpretation.
        /// </summary>
        public void ProcessInterrupted(byte first, int second, int third, byte fourth)
        {
            __ElneNor_ProcessInterruptedEventHandler del = this.m_ProcessInterruptedDelegate;
            if (del != null)
            {
                del(first, second, third, fourth);
            }
        }

        public void ProtectedValueNote(int first, int second, int third, byte fourth)
        {
            __ElneNor_ProtectedValueNoteEventHandler del = this.m_ProtectedValueNoteDelegate;
            if (del != null)
            {
                del(first, second, third, fourth);
            }
        }

        /// <summary>
        /// The handler receives no arguments, so it learns only that the event happened.
        /// </summary>
        public void PropertiesChangedRemotely()
        {
            __ElneNor_PropertiesChangedRemotelyEventHandler del = this.m_PropertiesChangedRemotelyDelegate;
            if (del != null)
            {
                del();
            }
        }

        /// <summary>
        /// Both states are forwarded in their original order, old state first and new state second,
        /// so a handler can compare them.
        /// </summary>
        public void StateChange(byte oldState, byte newState)
        {
            __ElneNor_StateChangeEventHandler del = this.m_StateChangeDelegate;
            if (del != null)
            {
                del(oldState, newState);
            }
        }

        /// <summary>
        /// ValueIN, ValueOUT and ValueToCashBox share the same (int, int, byte) shape. Each
        /// forwards its values without conversion or a range check.
        /// </summary>
        public void ValueIN(int value, int amount, byte source)
        {
            __ElneNor_ValueINEventHandler del = this.m_ValueINDelegate;
            if (del != null)
            {
                del(value, amount, source);
            }
        }

        public void ValueOUT(int value, int amount, byte source)
        {
            __ElneNor_ValueOUTEventHandler del = this.m_ValueOUTDelegate;
            if (del != null)
            {
                del(value, amount, source);
            }
        }

        public void ValueToCashBox(int value, int amount, byte source)
        {
            __ElneNor_ValueToCashBoxEventHandler del = this.m_ValueToCashBoxDelegate;
            if (del != null)
            {
                del(value, amount, source);
            }
        }

        /// <summary>
        /// The code and message pass straight through, and a null message is not replaced.
        /// </summary>
        public void Warning(int code, string message)
        {
            __ElneNor_WarningEventHandler del = this.m_WarningDelegate;
            if (del != null)
            {
                del(code, message);
            }
        }
    }
}
