/*
 * Declares COM interop interfaces for RDS. Through CoClass, DataControl and DataSpace let `new` on
 * the interface create DataControlClass or DataSpaceClass. DataControlClass and IADCEvents_Event
 * expose the onreadystatechange and onerror events.
 */
using System.Runtime.InteropServices;

namespace RDS
{
    // The coclass interfaces and the event interface that tlbimp declares beside the classes.
    [ComImport, Guid("49278A16-7447-11D2-ACCB-0000F87A37D8"), CoClass(typeof(DataControlClass))]
    public interface DataControl : IBindMgr
    {
    }

    [ComImport, Guid("BD96C556-65A3-11D0-983A-00C04FC29E34"), CoClass(typeof(DataSpaceClass))]
    public interface DataSpace : IDataspace
    {
    }

    public partial class DataControlClass
    {
        public virtual extern event IADCEvents_onreadystatechangeEventHandler onreadystatechange;
        public virtual extern event IADCEvents_onerrorEventHandler onerror;
    }

    /// <summary>
    /// ComVisible(false) keeps this interface out of COM, and FHidden marks it hidden in the type
    /// library.
    /// </summary>
    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface IADCEvents_Event
    {
        event IADCEvents_onreadystatechangeEventHandler onreadystatechange;
        event IADCEvents_onerrorEventHandler onerror;
    }
}
