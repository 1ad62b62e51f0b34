/*
 * COM interop declarations for the OPOS PIN pad control: its IDispatch interface, its older vtable
 * interface, the coclass interface and the managed event plumbing. Calls on IOPOSPINPad are bound
 * by DispId, while IOPOSPINPad14 is bound by member order, so both the numbers and the order must
 * match the control. Adding a handler to an event runs _IOPOSPINPadEvents_EventProvider's add
 * accessor. On first use, that accessor finds the control's connection point and advises one
 * _IOPOSPINPadEvents_SinkHelper. The control then calls that sink, which forwards each call to the
 * subscribed delegates until Dispose unadvises it.
 */
namespace OposPINPad_1_5_Lib
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// Default interface of the control: the members OPOSPINPadClass declares publicly. It is bound
    /// through IDispatch by DispId, as the events are. Its interface identifier follows the block of
    /// the class and event identifiers. Property DispIds follow the OPOS numbering: common
    /// properties from 11, PIN pad properties from 50 in type-library order.
    /// </summary>
    [ComImport, Guid("CCB90131-B81E-11D2-AB74-0040054C3719"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOPOSPINPad
    {
        /// <summary>
        /// Each call is made by the DispId given here, not by the member's position. Changing a
        /// number invokes a different member of the control, while reordering these lines changes
        /// nothing.
        /// </summary>
        [DispId(1)] void SOData([In] int Status);
        [DispId(2)] void SODirectIO([In] int EventNumber, [In, Out] ref int pData, [MarshalAs(UnmanagedType.BStr), In, Out] ref string pString);
        [DispId(3)] void SOError([In] int ResultCode, [In] int ResultCodeExtended, [In] int ErrorLocus, [In, Out] ref int pErrorResponse);
        [DispId(4)] void SOOutputCompleteDummy([In] int OutputID);
        [DispId(5)] void SOStatusUpdate([In] int Data);
        /// <summary>
        /// SOProcessID sits at 9, so 6 to 8 are not declared here, and the properties resume at 17
        /// and 18.
        /// </summary>
        [DispId(9)] int SOProcessID();
        [DispId(17)] bool DataEventEnabled { get; [param: In] set; }
        [DispId(18)] bool DeviceEnabled { get; [param: In] set; }
        /// <summary>
        /// In decimal, 0x1f to 0x26 are 31 to 38. 0x22 (34) is not declared here, so ClearInput at
        /// 33 is followed by Close at 35.
        /// </summary>
        [DispId(0x1f)] int CheckHealth([In] int Level);
        [DispId(0x20)] int ClaimDevice([In] int Timeout);
        [DispId(0x21)] int ClearInput();
        [DispId(0x23)] int Close();
        [DispId(0x24)] int DirectIO([In] int Command, [In, Out] ref int pData, [MarshalAs(UnmanagedType.BStr), In, Out] ref string pString);
        [DispId(0x25)] int Open([MarshalAs(UnmanagedType.BStr), In] string DeviceName);
        [DispId(0x26)] int ReleaseDevice();
        [DispId(50)] string AccountNumber { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(51)] string AdditionalSecurityInformation { [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// Amount crosses as a COM CURRENCY, a 64-bit integer scaled by 10,000. For example, 12.50
        /// travels as 125000, and digits past the fourth decimal place cannot be carried.
        /// </summary>
        [DispId(52)] decimal Amount { [return: MarshalAs(UnmanagedType.Currency)] get; [param: In, MarshalAs(UnmanagedType.Currency)] set; }
        [DispId(60)] string EncryptedPIN { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(71)] int TransactionType { get; [param: In] set; }
        [DispId(80)] int BeginEFTTransaction([MarshalAs(UnmanagedType.BStr), In] string PINPadSystem, [In] int TransactionHost);
        /// <summary>
        /// BeginEFTTransaction is 80, and 0x51 to 0x55 are 81 to 85, so ComputeMAC through
        /// VerifyMAC follow it in order. ComputeMAC's output comes back as a BSTR through pOutMsg.
        /// </summary>
        [DispId(0x51)] int ComputeMAC([MarshalAs(UnmanagedType.BStr), In] string InMsg, [MarshalAs(UnmanagedType.BStr)] out string pOutMsg);
        [DispId(0x52)] int EnablePINEntry();
        [DispId(0x53)] int EndEFTTransaction([In] int CompletionCode);
        [DispId(0x54)] int UpdateKey([In] int KeyNum, [MarshalAs(UnmanagedType.BStr), In] string Key);
        [DispId(0x55)] int VerifyMAC([MarshalAs(UnmanagedType.BStr), In] string Message);
    }

    /// <summary>
    /// Earlier vtable interface of the control. Its members keep the order of the explicit
    /// implementations in OPOSPINPadClass, because that order is its vtable layout.
    /// </summary>
    [ComImport, Guid("CCB90134-B81E-11D2-AB74-0040054C3719"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IOPOSPINPad14
    {
        /// <summary>
        /// With no DispIds, this interface is bound by position: each member, and each accessor of
        /// a property, takes the next vtable slot after the IDispatch methods. Inserting, removing
        /// or moving a line shifts every later slot and makes calls land on the wrong method.
        /// </summary>
        void SOData([In] int Status);
        void SODirectIO([In] int EventNumber, [In, Out] ref int pData, [MarshalAs(UnmanagedType.BStr), In, Out] ref string pString);
        void SOError([In] int ResultCode, [In] int ResultCodeExtended, [In] int ErrorLocus, [In, Out] ref int pErrorResponse);
        void SOOutputCompleteDummy([In] int OutputID);
        void SOStatusUpdate([In] int Data);
        int SOProcessID();
        int OpenResult { get; }
        int BinaryConversion { get; [param: In] set; }
        int CapPowerReporting { get; }
        string CheckHealthText { [return: MarshalAs(UnmanagedType.BStr)] get; }
        bool Claimed { get; }
        int DataCount { get; }
        bool DataEventEnabled { get; [param: In] set; }
        bool DeviceEnabled { get; [param: In] set; }
        bool FreezeEvents { get; [param: In] set; }
        int PowerNotify { get; [param: In] set; }
        int PowerState { get; }
        int ResultCode { get; }
        int ResultCodeExtended { get; }
        int State { get; }
        string ControlObjectDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }
        int ControlObjectVersion { get; }
        string ServiceObjectDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }
        int ServiceObjectVersion { get; }
        string DeviceDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }
        string DeviceName { [return: MarshalAs(UnmanagedType.BStr)] get; }
        int CheckHealth([In] int Level);
        int ClaimDevice([In] int Timeout);
        int ClearInput();
        int Close();
        int DirectIO([In] int Command, [In, Out] ref int pData, [MarshalAs(UnmanagedType.BStr), In, Out] ref string pString);
        int Open([MarshalAs(UnmanagedType.BStr), In] string DeviceName);
        int ReleaseDevice();
        /// <summary>
        /// The PIN pad members start here. Read-only properties declare only a getter and take one
        /// slot each, while read-write ones take two.
        /// </summary>
        string AccountNumber { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        string AdditionalSecurityInformation { [return: MarshalAs(UnmanagedType.BStr)] get; }
        decimal Amount { [return: MarshalAs(UnmanagedType.Currency)] get; [param: In, MarshalAs(UnmanagedType.Currency)] set; }
        string AvailableLanguagesList { [return: MarshalAs(UnmanagedType.BStr)] get; }
        string AvailablePromptsList { [return: MarshalAs(UnmanagedType.BStr)] get; }
        int CapDisplay { get; }
        bool CapKeyboard { get; }
        int CapLanguage { get; }
        bool CapMACCalculation { get; }
        bool CapTone { get; }
        string EncryptedPIN { [return: MarshalAs(UnmanagedType.BStr)] get; }
        int MaximumPINLength { get; [param: In] set; }
        string MerchantID { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        int MinimumPINLength { get; [param: In] set; }
        bool PINEntryEnabled { get; }
        int Prompt { get; [param: In] set; }
        int PromptLanguage { get; [param: In] set; }
        string TerminalID { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        string Track1Data { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        string Track2Data { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        string Track3Data { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        int TransactionType { get; [param: In] set; }
        int BeginEFTTransaction([MarshalAs(UnmanagedType.BStr), In] string PINPadSystem, [In] int TransactionHost);
        int ComputeMAC([MarshalAs(UnmanagedType.BStr), In] string InMsg, [MarshalAs(UnmanagedType.BStr)] out string pOutMsg);
        int EnablePINEntry();
        int EndEFTTransaction([In] int CompletionCode);
        int UpdateKey([In] int KeyNum, [MarshalAs(UnmanagedType.BStr), In] string Key);
        int VerifyMAC([MarshalAs(UnmanagedType.BStr), In] string Message);
        /// <summary>
        /// Track4Data stays at the end, after VerifyMAC, because this order fixes its vtable slot.
        /// </summary>
        string Track4Data { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    /// <summary>
    /// Coclass interface: it carries the default interface's identifier and names the class that
    /// `new OPOSPINPad()` creates.
    /// </summary>
    [ComImport, Guid("CCB90131-B81E-11D2-AB74-0040054C3719"), CoClass(typeof(OPOSPINPadClass))]
    public interface OPOSPINPad : IOPOSPINPad, _IOPOSPINPadEvents_Event
    {
    }

    /// <summary>
    /// Managed view of _IOPOSPINPadEvents: subscribing to one of these events advises the control's
    /// connection point through the event provider below.
    /// </summary>
    [ComEventInterface(typeof(_IOPOSPINPadEvents), typeof(_IOPOSPINPadEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface _IOPOSPINPadEvents_Event
    {
        /// <summary>
        /// On an object created through the coclass, adding or removing a handler on one of these
        /// events runs the matching accessor of _IOPOSPINPadEvents_EventProvider.
        /// </summary>
        event _IOPOSPINPadEvents_DataEventEventHandler DataEvent;
        event _IOPOSPINPadEvents_DirectIOEventEventHandler DirectIOEvent;
        event _IOPOSPINPadEvents_ErrorEventEventHandler ErrorEvent;
        event _IOPOSPINPadEvents_StatusUpdateEventEventHandler StatusUpdateEvent;
    }

    /// <summary>
    /// The sink passes the ref parameters through in both directions, so a value a handler assigns
    /// to pData or pString is what the control gets back.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IOPOSPINPadEvents_DirectIOEventEventHandler([In] int EventNumber, [In, Out] ref int pData, [In, Out] ref string pString);

    /// <summary>
    /// pErrorResponse is by reference, so a handler can set the response the control reads back.
    /// With no handler subscribed, the value returns as the control passed it in.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IOPOSPINPadEvents_ErrorEventEventHandler([In] int ResultCode, [In] int ResultCodeExtended, [In] int ErrorLocus, [In, Out] ref int pErrorResponse);

    [ComVisible(false)]
    public delegate void _IOPOSPINPadEvents_StatusUpdateEventEventHandler([In] int Data);

    /// <summary>
    /// The sink the control calls through _IOPOSPINPadEvents; it hands each call to the delegates
    /// subscribed to the matching event.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IOPOSPINPadEvents_SinkHelper : _IOPOSPINPadEvents
    {
        /// <summary>
        /// Each field holds the combined delegates of one event and is null while that event has no
        /// handler. The provider's accessors change these fields while holding its lock.
        /// </summary>
        public _IOPOSPINPadEvents_DataEventEventHandler m_DataEventDelegate;
        public _IOPOSPINPadEvents_DirectIOEventEventHandler m_DirectIOEventDelegate;
        public _IOPOSPINPadEvents_ErrorEventEventHandler m_ErrorEventDelegate;
        public _IOPOSPINPadEvents_StatusUpdateEventEventHandler m_StatusUpdateEventDelegate;
        /// <summary>
        /// Holds the cookie that Advise returned for this sink. Dispose hands it to Unadvise to
        /// detach exactly this sink.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Each sink method checks for null first, so a call from the control for an event with no
        /// handlers does nothing instead of throwing.
        /// </summary>
        public void DataEvent(int Status)
        {
            if (m_DataEventDelegate != null) m_DataEventDelegate(Status);
        }

        public void DirectIOEvent(int EventNumber, ref int pData, ref string pString)
        {
            if (m_DirectIOEventDelegate != null) m_DirectIOEventDelegate(EventNumber, ref pData, ref pString);
        }

        public void ErrorEvent(int ResultCode, int ResultCodeExtended, int ErrorLocus, ref int pErrorResponse)
        {
            if (m_ErrorEventDelegate != null) m_ErrorEventDelegate(ResultCode, ResultCodeExtended, ErrorLocus, ref pErrorResponse);
        }

        public void StatusUpdateEvent(int Data)
        {
            if (m_StatusUpdateEventDelegate != null) m_StatusUpdateEventDelegate(Data);
        }
    }

    /// <summary>
    /// Created by the runtime for an OPOSPINPadClass the first time one of its events is
    /// subscribed. It advises one sink on the control's _IOPOSPINPadEvents connection point.
    /// </summary>
    internal sealed class _IOPOSPINPadEvents_EventProvider : _IOPOSPINPadEvents_Event, IDisposable
    {
        /// <summary>
        /// The container is set once by the constructor. The connection point and the sink stay
        /// null until the first handler is added.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        private IConnectionPoint m_ConnectionPoint;
        private _IOPOSPINPadEvents_SinkHelper m_Sink;

        /// <summary>
        /// The cast throws InvalidCastException at construction if pointContainer is not an
        /// IConnectionPointContainer.
        /// </summary>
        public _IOPOSPINPadEvents_EventProvider(object pointContainer)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)pointContainer;
        }

        /// <summary>
        /// Creates the sink on first read: it finds the connection point for the _IOPOSPINPadEvents
        /// GUID, creates one sink that serves all four events, advises it, and stores the cookie in
        /// the sink. Later reads return the same sink, so Advise runs once until Dispose clears it.
        /// </summary>
        private _IOPOSPINPadEvents_SinkHelper Sink
        {
            get
            {
                if (m_Sink == null)
                {
                    Guid iid = typeof(_IOPOSPINPadEvents).GUID;
                    m_ConnectionPointContainer.FindConnectionPoint(ref iid, out m_ConnectionPoint);
                    m_Sink = new _IOPOSPINPadEvents_SinkHelper();
                    m_ConnectionPoint.Advise(m_Sink, out m_Sink.m_dwCookie);
                }
                return m_Sink;
            }
        }

        public event _IOPOSPINPadEvents_DataEventEventHandler DataEvent
        {
            // The add accessors read Sink only while holding the lock, so two first subscriptions
            // on different threads cannot both advise a sink.
            add { lock (this) Sink.m_DataEventDelegate += value; }
            // Remove reads m_Sink rather than Sink, so removing a handler never advises, and
            // before any add it does nothing. Removing the last handler leaves the sink advised
            // until Dispose.
            remove { lock (this) if (m_Sink != null) m_Sink.m_DataEventDelegate -= value; }
        }

        public event _IOPOSPINPadEvents_DirectIOEventEventHandler DirectIOEvent
        {
            add { lock (this) Sink.m_DirectIOEventDelegate += value; }
            remove { lock (this) if (m_Sink != null) m_Sink.m_DirectIOEventDelegate -= value; }
        }

        public event _IOPOSPINPadEvents_ErrorEventEventHandler ErrorEvent
        {
            add { lock (this) Sink.m_ErrorEventDelegate += value; }
            remove { lock (this) if (m_Sink != null) m_Sink.m_ErrorEventDelegate -= value; }
        }

        public event _IOPOSPINPadEvents_StatusUpdateEventEventHandler StatusUpdateEvent
        {
            add { lock (this) Sink.m_StatusUpdateEventDelegate += value; }
            remove { lock (this) if (m_Sink != null) m_Sink.m_StatusUpdateEventDelegate -= value; }
        }

        /// <summary>
        /// Unadvises with the stored cookie and drops the sink. A second call does nothing, and a
        /// later add advises a new sink through Sink.
        /// </summary>
        public void Dispose()
        {
            if (m_Sink != null)
            {
                m_ConnectionPoint.Unadvise(m_Sink.m_dwCookie);
                m_Sink = null;
            }
        }
    }
}
