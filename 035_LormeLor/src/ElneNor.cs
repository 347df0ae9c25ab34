namespace LormeLor
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The cash machine as created by its callers: the dispatch interface _ElneNor with the events,
    /// made by the registered class ElneNorClass.
    /// </summary>
    [ComImport, Guid("C4A0CC74-2760-11D0-B4D9-004F49060030"), CoClass(typeof(ElneNorClass))]
    public interface ElneNor : _ElneNor, __ElneNor_Event
    {
    }
}
