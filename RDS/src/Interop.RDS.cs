/*
 * Declares managed bindings for a COM data control and a data space object. Each method is an
 * extern InternalCall, so the runtime forwards every call to the COM object instead of running a
 * managed body. DataControlClass reaches its operations through IBindMgr, which repeats every
 * IBindMgr21 member with the same dispatch IDs, and it raises events through the IADCEvents source
 * interface. IADCEvents_SinkHelper receives those events and passes each one to its delegate field
 * only when that field is set. DataSpaceClass exposes a single CreateObject call through
 * IDataspace, and three enums hold option and ready-state values.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace RDS
{
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("BD96C556-65A3-11D0-983A-00C04FC29E33")]
    [ComSourceInterfaces("RDS.IADCEvents\0\0")]
    [DefaultMember("SQL")]
    public partial class DataControlClass : IBindMgr, DataControl, IADCEvents_Event
    {
        /// <summary>
        /// The let_ prefix together with SpecialName marks this as a property assignment rather
        /// than a plain method. The value is marshaled as an IDispatch pointer, so it must be a
        /// COM-visible object. The COM object receives the call through dispatch ID 0x92.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x92), SpecialName]
        public virtual extern void let_SourceRecordset([In][MarshalAs(UnmanagedType.IDispatch)] object p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void Refresh();
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SubmitChanges();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern void CancelUpdate();
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object CreateRecordSet([In][MarshalAs(UnmanagedType.Struct)] object varColumnInfos);
        /// <summary>
        /// If fRefilter is omitted, the value 1 is passed.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Reset([Optional, DefaultParameterValue(1)] int fRefilter);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        public virtual extern void Cancel();
    }

    [ComImport, Guid("BD96C556-65A3-11D0-983A-00C04FC29E36"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class DataSpaceClass : IDataspace, DataSpace
    {
        /// <summary>
        /// Both strings are sent as BSTRs and the result comes back as a VARIANT, so the caller
        /// gets a plain object and must cast it to the expected type.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object CreateObject([In, MarshalAs(UnmanagedType.BStr)] string bstrProgid, [MarshalAs(UnmanagedType.BStr), In] string bstrConnection);
    }
    /// <summary>
    /// Dispatch-only event interface that the data control calls. Calls arrive through IDispatch by
    /// the dispatch IDs below, not by vtable position.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable), Guid("24785B20-135E-11D1-A2A7-00A0C9082766")]
    public interface IADCEvents
    {
        [DispId(-609), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
        void onreadystatechange();
        /// <summary>
        /// CancelDisplay is passed by reference, so a handler can change it and the new value
        /// reaches the caller.
        /// </summary>
        [DispId(-608), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
        void onerror(short SCode, [MarshalAs(UnmanagedType.BStr)] string Description, [MarshalAs(UnmanagedType.BStr)] string Source, ref bool CancelDisplay);
    }
    /// <summary>
    /// Implements IADCEvents and relays each event to a managed delegate. Any event that has no
    /// delegate assigned is ignored.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IADCEvents_SinkHelper : IADCEvents
    {
        public IADCEvents_onreadystatechangeEventHandler m_onreadystatechangeDelegate;
        public IADCEvents_onerrorEventHandler m_onerrorDelegate;
        public int m_dwCookie;

        internal IADCEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_onreadystatechangeDelegate = null;
            this.m_onerrorDelegate = null;
        }

        public void onreadystatechange()
        {
            // The null check stops an unsubscribed event from throwing a NullReferenceException
            // inside the COM callback.
            if (this.m_onreadystatechangeDelegate != null)
            {
                this.m_onreadystatechangeDelegate();
            }
        }

        public void onerror(short SCode, string Description, string Source, ref bool CancelDisplay)
        {
            if (this.m_onerrorDelegate != null)
            {
                // CancelDisplay is passed on by ref, so whatever the delegate assigns flows back
                // through this method to the event source.
                this.m_onerrorDelegate(SCode, Description, Source, ref CancelDisplay);
            }
        }
    }
    [ComVisible(false)]
    public delegate void IADCEvents_onreadystatechangeEventHandler();
    [ComVisible(false)]
    public delegate void IADCEvents_onerrorEventHandler(short SCode, [MarshalAs(UnmanagedType.BStr)] string Description, [MarshalAs(UnmanagedType.BStr)] string Source, ref bool CancelDisplay);
    /// <summary>
    /// A ComImport interface does not inherit its base interface's vtable slots, so IBindMgr
    /// redeclares each IBindMgr21 member with new and the same dispatch IDs. Declaration order sets
    /// the slot layout, so these members must keep their order.
    /// </summary>
    [ComImport, DefaultMember("SQL"), Guid("49278A16-7447-11D2-ACCB-0000F87A37D8"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IBindMgr : IBindMgr21
    {
        [DispId(0x92), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        new void let_SourceRecordset([In][MarshalAs(UnmanagedType.IDispatch)] object p0);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        new void Refresh();
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        new void SubmitChanges();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        new void CancelUpdate();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        new object CreateRecordSet([In, MarshalAs(UnmanagedType.Struct)] object varColumnInfos);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
        new void Reset([Optional, DefaultParameterValue(1)] int fRefilter);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
        new void Cancel();
    }
    [ComImport, Guid("BD96C556-65A3-11D0-983A-00C04FC29E31"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), DefaultMember("SQL")]
    public interface IBindMgr21
    {
        [DispId(0x92), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void let_SourceRecordset([In][MarshalAs(UnmanagedType.IDispatch)] object p0);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        void Refresh();
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        void SubmitChanges();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        void CancelUpdate();
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object CreateRecordSet([In][MarshalAs(UnmanagedType.Struct)] object varColumnInfos);
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        void Reset([Optional, DefaultParameterValue(1)] int fRefilter);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        void Cancel();
    }

    [ComImport, Guid("BD96C556-65A3-11D0-983A-00C04FC29E34"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IDataspace
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object CreateObject([MarshalAs(UnmanagedType.BStr), In] string bstrProgid, [In, MarshalAs(UnmanagedType.BStr)] string bstrConnection);
    }
    /// <summary>
    /// None of these enums has a zero member, so default(T) yields an unnamed value. Set these
    /// values explicitly.
    /// </summary>
    public enum ADCExecuteOptionEnum
    {
        adcExecSync = 1,
        adcExecAsync = 2
    }
    public enum ADCFetchOptionEnum
    {
        adcFetchUpFront = 1,
        adcFetchBackground = 2,
        adcFetchAsync = 3
    }
    /// <summary>
    /// Ready states start at 2; the values 0 and 1 have no name here.
    /// </summary>
    public enum ADCReadyStateEnum
    {
        adcReadyStateLoaded = 2,
        adcReadyStateInteractive = 3,
        adcReadyStateComplete = 4
    }
}
