namespace TAPI_Modem
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interface: _cTapi for the calls and __cTapi_Event for the events. new cTapi()
    /// creates cTapiClass.
    /// </summary>
    [ComImport, Guid("1233A467-84A5-4567-9768-6B3EFBF27577"), CoClass(typeof(cTapiClass))]
    public interface cTapi : _cTapi, __cTapi_Event
    {
    }

    /// <summary>
    /// The event side of the coclass. Events reach a client through a __cTapi sink on the
    /// connection point, so this interface declares nothing of its own.
    /// </summary>
    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __cTapi_Event
    {
    }
}
