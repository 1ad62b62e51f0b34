/*
 * Declares the COM automation contract for a control that takes merchant, amount, order and
 * transaction inputs, then exposes card details, Pvx result fields and an error message for the
 * caller to read. Some members are write-only, some read-write and some read-only.
 */
using System;
using System.Runtime.InteropServices;

namespace SY058CCC
{
    /// <summary>
    /// ComVisible, the fixed Guid and InterfaceIsIDispatch expose this interface to COM clients
    /// through IDispatch alone, so members are bound at run time; changing the Guid breaks existing
    /// registrations.
    /// </summary>
    [ComVisible(true)]
    [Guid("4290796F-125A-400c-BEC7-33D1A14B29CE")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface SY058CCCInterface
    {
        /// <summary>
        /// These setter-only inputs can be written by COM clients but never read back through this
        /// interface.
        /// </summary>
        string MerchantId { set; }
        string MerchantKey { set; }
        string Amount { set; }
        string SourceModule { set; }
        string CustomerNumber { set; }
        string OrderNumber { set; }
        string SalesTax { set; }
        string CashBack { set; }
        string TransactionType { set; }
        string Last4Digit { get; set; }
        string ExpireDate { get; set; }
        string PvxApprovalIndicator { get; set; }
        string PvxSPS_Code { get; set; }
        string PvxSPS_Message { get; set; }
        string PvxFrontEndIndicator { get; set; }
        string PvxCVVIndicator { get; set; }
        string PvxAVSIndicator { get; set; }
        string PvxRiskIndicator { get; set; }
        string PvxSPS_Reference { get; set; }
        string PvxSPS_OrderNumber { get; set; }
        string PvxServiceIndicator { get; set; }
        string PvxSPS_Mode { get; set; }
        string NameOnCard { get; set; }
        string Address { get; set; }
        string ZipCode { get; set; }
        string ErrorMessage { get; set; }
        int Last4Required { get; set; }
        int AddressRequired { get; set; }
        int NameRequired { get; set; }
        int ZipCodeRequired { get; set; }
        string DLLVersion { get; }
        string ControlType { set; }
        bool SetFocus { set; }
        string ShippingAmount { get; set; }
        string CreditCardType { get; }

        /// <summary>
        /// The fixed dispatch id 1 lets late-bound callers invoke this method by id as well as by
        /// name.
        /// </summary>
        [DispId(1)]
        void SetControlFocus();
    }
}
