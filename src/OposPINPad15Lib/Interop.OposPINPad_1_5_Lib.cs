/*
 * Declares the managed face of a COM PIN pad control. It has an IDispatch event interface that the
 * control fires through, a class whose bodiless extern members the runtime forwards to a COM
 * object created from the class GUID, and a delegate for data events. An application creates
 * OPOSPINPadClass, calls its methods and properties, and attaches handlers to its four events,
 * which the runtime wires to the control's event interface named in ComSourceInterfaces. Most
 * operations appear twice on the class: as public members, and again as explicit IOPOSPINPad14
 * members reached only through that interface of the same object. Methods return the control's int
 * result code as an ordinary value, while a failing COM call itself surfaces as an exception.
 */
namespace OposPINPad_1_5_Lib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The control calls these members on a sink through IDispatch::Invoke, so each event is
    /// matched by its DispId rather than by its name or its position in the interface. The ids and
    /// signatures line up with SOData, SODirectIO, SOError and SOStatusUpdate on the class, which
    /// use ids 1, 2, 3 and 5. No member here carries DispId 4.
    /// </summary>
    [ComImport, Guid("CCB90133-B81E-11D2-AB74-0040054C3719"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IOPOSPINPadEvents
    {
        /// <summary>
        /// On the class this surfaces as the DataEvent event, whose delegate takes the same single
        /// int, so Status reaches each handler unchanged.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DataEvent([In] int Status);
        /// <summary>
        /// pData and pString are both in and out: a handler may overwrite them, and the values they
        /// hold when it returns travel back to the control. pString crosses as a BSTR, so a null
        /// string is passed as a null BSTR.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DirectIOEvent([In] int EventNumber, [In, Out] ref int pData, [MarshalAs(UnmanagedType.BStr), Out, In] ref string pString);
        /// <summary>
        /// pErrorResponse is the one value a handler sends back. Whatever it holds when the handler
        /// returns is passed back to the control, so a handler that leaves it alone returns the
        /// value the control supplied.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void ErrorEvent([In] int ResultCode, [In] int ResultCodeExtended, [In] int ErrorLocus, [In, Out] ref int pErrorResponse);
        /// <summary>
        /// Carries one int and nothing flows back; its DispId 5 is the gap-skipping id shared with
        /// SOStatusUpdate.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void StatusUpdateEvent([In] int Data);
    }



    /// <summary>
    /// ComImport with a Guid and FCanCreate lets new OPOSPINPadClass() create the COM object by
    /// that class id. The ComSourceInterfaces string is a null-separated list of event interface
    /// names, here holding exactly one, which ties the four events below to _IOPOSPINPadEvents.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("OposPINPad_1_5_Lib._IOPOSPINPadEvents\0\0"), Guid("CCB90132-B81E-11D2-AB74-0040054C3719"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class OPOSPINPadClass : IOPOSPINPad, OPOSPINPad, _IOPOSPINPadEvents_Event, IOPOSPINPad14
    {
        /// <summary>
        /// The SO* members are callbacks the service object uses to ask the control to raise
        /// events. TypeLibFuncFlags.FHidden marks them hidden, so they are not meant for
        /// application code.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SOData([In] int Status);
        /// <summary>
        /// pData and pString are passed by reference, so after the call they hold whatever the
        /// callee left in them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(2)]
        public virtual extern void SODirectIO([In] int EventNumber, [In, Out] ref int pData, [MarshalAs(UnmanagedType.BStr), In, Out] ref string pString);
        /// <summary>
        /// pErrorResponse is in and out like its counterpart on ErrorEvent, so the caller reads the
        /// response after the call returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(3)]
        public virtual extern void SOError([In] int ResultCode, [In] int ResultCodeExtended, [In] int ErrorLocus, [In, Out] ref int pErrorResponse);
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SOOutputCompleteDummy([In] int OutputID);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(5)]
        public virtual extern void SOStatusUpdate([In] int Data);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern int SOProcessID();
        /// <summary>
        /// From here the methods return the control's int result code as a plain value. Whatever
        /// code the control reports is returned, not thrown, so callers must test it, while a
        /// failed HRESULT from the COM call is raised as a COMException.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1f)]
        public virtual extern int CheckHealth([In] int Level);
        /// <summary>
        /// Timeout is handed to the control as given; this wrapper applies no limit or default of
        /// its own.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x20)]
        public virtual extern int ClaimDevice([In] int Timeout);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x21)]
        public virtual extern int ClearInput();
        [DispId(0x23), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int Close();
        /// <summary>
        /// Command, pData and pString pass straight through; their meaning is set by the control,
        /// and pData and pString may come back altered.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x24)]
        public virtual extern int DirectIO([In] int Command, [In, Out] ref int pData, [MarshalAs(UnmanagedType.BStr), In, Out] ref string pString);
        /// <summary>
        /// In the OPOS device model Open comes first, then ClaimDevice, then setting DeviceEnabled
        /// to true. ReleaseDevice and Close undo these steps in reverse order. DeviceName is sent
        /// as a BSTR.
        /// </summary>
        [DispId(0x25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int Open([MarshalAs(UnmanagedType.BStr), In] string DeviceName);
        [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int ReleaseDevice();
        /// <summary>
        /// Opens a transaction for the given PINPadSystem and TransactionHost. On the PIN path it
        /// precedes EnablePINEntry, and EndEFTTransaction closes it again.
        /// </summary>
        [DispId(80), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int BeginEFTTransaction([MarshalAs(UnmanagedType.BStr), In] string PINPadSystem, [In] int TransactionHost);
        /// <summary>
        /// InMsg goes in as a BSTR and the MAC comes back through pOutMsg, an out parameter whose
        /// prior value is ignored. The int return is still the result code, so pOutMsg is
        /// meaningful only when that code reports success.
        /// </summary>
        [DispId(0x51), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int ComputeMAC([MarshalAs(UnmanagedType.BStr), In] string InMsg, [MarshalAs(UnmanagedType.BStr)] out string pOutMsg);
        /// <summary>
        /// The PIN is not returned by this call. It is read afterwards from EncryptedPIN and
        /// AdditionalSecurityInformation, and DataEvent is the signal that entry has finished.
        /// </summary>
        [DispId(0x52), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int EnablePINEntry();
        /// <summary>
        /// CompletionCode is passed as given and reports how the transaction begun by
        /// BeginEFTTransaction ended.
        /// </summary>
        [DispId(0x53), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int EndEFTTransaction([In] int CompletionCode);
        /// <summary>
        /// KeyNum selects the key slot and Key travels as a BSTR; the outcome is reported only
        /// through the returned code.
        /// </summary>
        [DispId(0x54), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int UpdateKey([In] int KeyNum, [MarshalAs(UnmanagedType.BStr), In] string Key);
        /// <summary>
        /// Takes the whole message and reports the check only through the int result code; there is
        /// no out value to read.
        /// </summary>
        [DispId(0x55), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int VerifyMAC([MarshalAs(UnmanagedType.BStr), In] string Message);

        /// <summary>
        /// The properties the PIN-debit path sets before PIN entry and reads after it, and the
        /// events it subscribes to. They belong to IOPOSPINPad.
        /// </summary>
        [DispId(17)]
        public virtual extern bool DataEventEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        /// <summary>
        /// Both DataEventEnabled and DeviceEnabled are read and written through the COM object on
        /// every access, so a value set here is whatever the control reports on the next get.
        /// </summary>
        [DispId(18)]
        public virtual extern bool DeviceEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }
        [DispId(50)]
        public virtual extern string AccountNumber { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(51)]
        public virtual extern string AdditionalSecurityInformation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// Crosses as a COM CURRENCY, a 64-bit integer counting ten-thousandths. For example, 12.34
        /// is sent as 123400, and digits past the fourth decimal place cannot be carried exactly.
        /// </summary>
        [DispId(52)]
        public virtual extern decimal Amount { [return: MarshalAs(UnmanagedType.Currency)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [param: In, MarshalAs(UnmanagedType.Currency)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] set; }
        /// <summary>
        /// Getter only: the value is produced by the control after PIN entry and cannot be set from
        /// managed code.
        /// </summary>
        [DispId(60)]
        public virtual extern string EncryptedPIN { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// An int the control interprets; the wrapper passes any value through without checking it.
        /// </summary>
        [DispId(71)]
        public virtual extern int TransactionType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Adding a handler makes the runtime connect a sink to the control's _IOPOSPINPadEvents
        /// source, so events only flow once at least one handler is attached.
        /// </summary>
        public virtual extern event _IOPOSPINPadEvents_DataEventEventHandler DataEvent;
        public virtual extern event _IOPOSPINPadEvents_DirectIOEventEventHandler DirectIOEvent;
        public virtual extern event _IOPOSPINPadEvents_ErrorEventEventHandler ErrorEvent;
        public virtual extern event _IOPOSPINPadEvents_StatusUpdateEventEventHandler StatusUpdateEvent;

        /// <summary>
        /// The explicit IOPOSPINPad14 block repeats members from above for callers that hold the
        /// object as IOPOSPINPad14. Each call goes through that interface of the same COM object
        /// rather than through the one behind the public member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        extern void IOPOSPINPad14.SOData([In] int Status);
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern void IOPOSPINPad14.SODirectIO([In] int EventNumber, [In, Out] ref int pData, [MarshalAs(UnmanagedType.BStr), In, Out] ref string pString);
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern void IOPOSPINPad14.SOError([In] int ResultCode, [In] int ResultCodeExtended, [In] int ErrorLocus, [In, Out] ref int pErrorResponse);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        extern void IOPOSPINPad14.SOOutputCompleteDummy([In] int OutputID);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        extern void IOPOSPINPad14.SOStatusUpdate([In] int Data);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        extern int IOPOSPINPad14.SOProcessID();


        /// <summary>
        /// Properties from here to Track4Data that have no public counterpart above, such as
        /// OpenResult, Claimed, the Cap flags, the PIN length limits, MerchantID, TerminalID and
        /// the track data, exist on this class only as explicit IOPOSPINPad14 members. Code holding
        /// an OPOSPINPadClass reference must cast to IOPOSPINPad14 to use them.
        /// </summary>
        extern int IOPOSPINPad14.OpenResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern int IOPOSPINPad14.BinaryConversion { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        extern int IOPOSPINPad14.CapPowerReporting { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern string IOPOSPINPad14.CheckHealthText { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; }

        extern bool IOPOSPINPad14.Claimed { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern int IOPOSPINPad14.DataCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        /// <summary>
        /// DataEventEnabled and DeviceEnabled here are the IOPOSPINPad14 routes to the same
        /// settings as the public properties of the same names.
        /// </summary>
        extern bool IOPOSPINPad14.DataEventEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        extern bool IOPOSPINPad14.DeviceEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        extern bool IOPOSPINPad14.FreezeEvents { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        extern int IOPOSPINPad14.PowerNotify { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        extern int IOPOSPINPad14.PowerState { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern int IOPOSPINPad14.ResultCode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern int IOPOSPINPad14.ResultCodeExtended { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern int IOPOSPINPad14.State { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern string IOPOSPINPad14.ControlObjectDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; }

        extern int IOPOSPINPad14.ControlObjectVersion { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern string IOPOSPINPad14.ServiceObjectDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; }

        extern int IOPOSPINPad14.ServiceObjectVersion { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern string IOPOSPINPad14.DeviceDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; }

        extern string IOPOSPINPad14.DeviceName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; }

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.CheckHealth([In] int Level);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.ClaimDevice([In] int Timeout);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.ClearInput();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.Close();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.DirectIO([In] int Command, [In, Out] ref int pData, [MarshalAs(UnmanagedType.BStr), In, Out] ref string pString);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.Open([MarshalAs(UnmanagedType.BStr), In] string DeviceName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.ReleaseDevice();

        extern string IOPOSPINPad14.AccountNumber { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)]
        set; }

        extern string IOPOSPINPad14.AdditionalSecurityInformation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; }

        /// <summary>
        /// Uses the same CURRENCY marshaling as the public Amount, so it has the same four-decimal
        /// limit.
        /// </summary>
        extern decimal IOPOSPINPad14.Amount { [return: MarshalAs(UnmanagedType.Currency)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        get; [param: In, MarshalAs(UnmanagedType.Currency)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        set; }

        extern string IOPOSPINPad14.AvailableLanguagesList { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        get; }

        extern string IOPOSPINPad14.AvailablePromptsList { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; }

        extern int IOPOSPINPad14.CapDisplay { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern bool IOPOSPINPad14.CapKeyboard { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern int IOPOSPINPad14.CapLanguage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern bool IOPOSPINPad14.CapMACCalculation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern bool IOPOSPINPad14.CapTone { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern string IOPOSPINPad14.EncryptedPIN { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; }

        /// <summary>
        /// MaximumPINLength and MinimumPINLength are separate settable ints. Nothing in this
        /// wrapper relates one to the other, so the control alone decides how it handles any pair
        /// of values.
        /// </summary>
        extern int IOPOSPINPad14.MaximumPINLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        extern string IOPOSPINPad14.MerchantID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)]
        set; }

        extern int IOPOSPINPad14.MinimumPINLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Getter only, so PIN entry is started through EnablePINEntry and not by writing this
        /// flag.
        /// </summary>
        extern bool IOPOSPINPad14.PINEntryEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }

        extern int IOPOSPINPad14.Prompt { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        extern int IOPOSPINPad14.PromptLanguage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        extern string IOPOSPINPad14.TerminalID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)]
        set; }

        /// <summary>
        /// Track1Data through Track4Data are read and written as BSTR strings and reach the control
        /// unchanged.
        /// </summary>
        extern string IOPOSPINPad14.Track1Data { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)]
        set; }

        extern string IOPOSPINPad14.Track2Data { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)]
        set; }

        extern string IOPOSPINPad14.Track3Data { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)]
        set; }

        extern int IOPOSPINPad14.TransactionType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// The EFT methods in this group mirror the public ones above, with the same parameters and
        /// the same int result codes, reached through IOPOSPINPad14.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.BeginEFTTransaction([MarshalAs(UnmanagedType.BStr), In] string PINPadSystem, [In] int TransactionHost);
        /// <summary>
        /// As with the public ComputeMAC, pOutMsg is out only and should be read only after a
        /// success code.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.ComputeMAC([MarshalAs(UnmanagedType.BStr), In] string InMsg, [MarshalAs(UnmanagedType.BStr)] out string pOutMsg);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.EnablePINEntry();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.EndEFTTransaction([In] int CompletionCode);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.UpdateKey([In] int KeyNum, [MarshalAs(UnmanagedType.BStr), In] string Key);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        extern int IOPOSPINPad14.VerifyMAC([MarshalAs(UnmanagedType.BStr), In] string Message);

        /// <summary>
        /// Although it is declared after the methods, Track4Data is still an explicit IOPOSPINPad14
        /// member, so it too needs the cast.
        /// </summary>
        extern string IOPOSPINPad14.Track4Data { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)]
        get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)]
        set; }
    }

    /// <summary>
    /// ComVisible(false) keeps this delegate out of what COM sees. Its single int matches DataEvent
    /// on the sink, so the runtime can hand Status directly to each handler.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IOPOSPINPadEvents_DataEventEventHandler([In] int Status);
}
