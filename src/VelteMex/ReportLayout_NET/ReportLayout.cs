using System.Runtime.InteropServices;
using System;
using System.Runtime;

namespace VelteMex.ReportLayout_NET
{

	/// <summary>
	/// Summary description for ReportLayout_NET.
	/// </summary>
    public class ReportLayout
	{
		/// <summary>
		/// Members are numbered from 0, so ALIGN_LEFT=0, ALIGN_CENTER=1, ALIGN_RIGHT=2. The align
		/// parameters take a plain int, so callers cast, e.g. (int)CELL_ALIGN.ALIGN_RIGHT gives 2.
		/// </summary>
		public enum CELL_ALIGN
        {
			ALIGN_LEFT,
			ALIGN_CENTER,
			ALIGN_RIGHT
		};

		/// <summary>
		/// None of these imports takes a layout handle, so the report being built lives inside the
		/// native library. Every ReportLayout instance in the process drives that same report.
		/// </summary>
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutCreateF(string strLicenseKey);
		/// <summary>
		/// No CharSet is given, so string arguments are marshalled as ANSI by default. Text that
		/// the system code page cannot represent may change on the way to the native side.
		/// </summary>
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutDestroyF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutBeginF(string strTitle);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutSkipLinesF(int nNumToSkip);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutAddTextF(string strText, int nAlign, string strFontTypeface, int nPointSize, int nBold, int nItalic);
		/// <summary>
		/// This import and the cell bitmap import below are reached only through private wrappers,
		/// so nothing outside this class can pass a bitmap handle.
		/// </summary>
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutAddBitmapF(long hBitmap, int nWidthInPixels, int nHeightInPixels, int nAlignment);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutBeginTableF(int nWidthInPct, int nDrawBorders);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutEndTableF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutBeginTableRowF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutEndTableRowF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutAddTableCellF(string strText, int nWidthInPct, int nAlign, string strFontTypeface, int nPointSize, int nBold, int nItalic, int nDrawBorders);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutAddTableCellBitmapF(long hBitmap, int nWidthInPixels, int nHeightInPixels, int nWidthInPct, int nAlign, int nDrawBorders);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutEndF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutExecuteF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutGetPageWidthF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutGetPageHeightF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutAddRawF(string strRawData);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutAddBarcodeF(string strBarcodeType, string strData, int height, int narrowBarWidth, int wideBarWidth, int textVisible, string strFlags);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutAddLogoF(string strLogoID, int nWidth, int nHeight, string strFlags);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutPageBreakF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutSetOptionF(int nOption, string strOptionParam);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutAddImageF(string strFileName, int nWidthInPixels, int nHeightInPixels, int nAlignment, string strFlags);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutAddTableCellImageF(string strFileName, int nWidthInPixels, int nHeightInPixels, int nWidthInPct, int nAlign, int nDrawBorders, string strFlags);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutBeginHeaderF(string strFreq, string strFlags);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutEndHeaderF();
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutBeginFooterF(string strFlags);
		[DllImport("PmNetF.dll")]
		extern static int ReportLayoutEndFooterF();

        /// <summary>
        /// The object holds no state. Building one neither loads the DLL nor starts a report;
        /// Create does that.
        /// </summary>
        public ReportLayout()
		{
		}

        /// <param name="strLicenseKey">License string</param>
		public int Create(string strLicenseKey)
		{
			int ret = 0;

			ret = ReportLayoutCreateF(strLicenseKey);
		
			return ret;
		}

		/// <summary>
		/// There is no finalizer or IDisposable, so native state is released only if the caller
		/// calls this method.
		/// </summary>
		public int Destroy()
		{
			return ReportLayoutDestroyF();
		}

		/// <param name="strTitle">Title for the report (displayed in list of reports within Print Manager Plus 5)</param>
		public int Begin(string strTitle)
		{
			return ReportLayoutBeginF(strTitle);
		}

		/// <param name="nNumToSkip">Number of lines to skip</param>
		public int SkipLines(int nNumToSkip)
		{
			return ReportLayoutSkipLinesF(nNumToSkip);
		}

		/// <param name="strText">Text to add to report</param>
		/// <param name="nAlign">Alignment</param>
		/// <param name="strFontTypeface">Font name</param>
		/// <param name="nPointSize">Point size</param>
		/// <param name="nBold">0=Not bold; 1=Bold</param>
		/// <param name="nItalic">0=Not italic; 1=Italic</param>
		public int AddText(string strText, int nAlign, string strFontTypeface, int nPointSize, int nBold, int nItalic)
		{
			return ReportLayoutAddTextF(strText, nAlign, strFontTypeface, nPointSize, nBold, nItalic);
		}

		/// <param name="hBitmap">Handle to GDI image</param>
		/// <param name="nWidthInPixels">Desired width in pixels (0 to use actual width)</param>
		/// <param name="nHeightInPixels">Desired height in pixels (0 to use actual height)</param>
		/// <param name="nAlignment">Alignment</param>
        private int AddBitmap(long hBitmap, int nWidthInPixels, int nHeightInPixels, int nAlignment)
		{
			return ReportLayoutAddBitmapF(hBitmap, nWidthInPixels, nHeightInPixels, nAlignment);
		}

		/// <param name="nWidthInPct">Width of table in %</param>
		/// <param name="nDrawBorders">0=Draw no borders; 1=Draw borders</param>
		public int BeginTable(int nWidthInPct, int nDrawBorders)
		{
			return ReportLayoutBeginTableF(nWidthInPct, nDrawBorders);
		}

		public int EndTable()
		{
			return ReportLayoutEndTableF();
		}

		public int BeginTableRow()
		{
			return ReportLayoutBeginTableRowF();
		}

		public int EndTableRow()
		{
			return ReportLayoutEndTableRowF();
		}

		/// <param name="strText">Text</param>
		/// <param name="nWidthInPct">Width in %</param>
		/// <param name="nAlign">Alignment</param>
		/// <param name="strFontTypeface">Font name</param>
		/// <param name="nPointSize">Point size</param>
		/// <param name="nBold">0=No bold; 1=Bold</param>
		/// <param name="nItalic">0=Not italic; 1=Italic</param>
		/// <param name="nDrawBorders">0=No borders; 1=Borders</param>
		public int AddTableCell(string strText, int nWidthInPct, int nAlign, string strFontTypeface, int nPointSize, int nBold, int nItalic, int nDrawBorders)
		{
			return ReportLayoutAddTableCellF(strText, nWidthInPct, nAlign, strFontTypeface, nPointSize, nBold, nItalic, nDrawBorders);
		}

		/// <param name="hBitmap">Handle to GDI image</param>
		/// <param name="nWidthInPixels">Desired width (0 to use actual width)</param>
		/// <param name="nHeightInPixels">Desired height (0 to use actual height)</param>
		/// <param name="nWidthInPct">Width in % (0 if not in table)</param>
		/// <param name="nAlign">Alignment</param>
		/// <param name="nDrawBorders">0=No borders; 1=Borders</param>
        private int AddTableCellBitmap(long hBitmap, int nWidthInPixels, int nHeightInPixels, int nWidthInPct, int nAlign, int nDrawBorders)
		{
			return ReportLayoutAddTableCellBitmapF(hBitmap, nWidthInPixels, nHeightInPixels, nWidthInPct, nAlign, nDrawBorders);
		}

		public int End()
		{
			return ReportLayoutEndF();
		}

		/// <summary>
		/// Building the report does not print it; the content is acted on only through this call.
		/// </summary>
		public int Execute()
		{
			return ReportLayoutExecuteF();
		}

		/// <summary>
		/// This returns the native value directly. The same int carries either a measurement or a
		/// result code, and this wrapper cannot tell them apart.
		/// </summary>
		public int GetPageWidth()
		{
			return ReportLayoutGetPageWidthF();
		}

		public int GetPageHeight()
		{
			return ReportLayoutGetPageHeightF();
		}

		/// <param name="strRawData">RAW data to add to report</param>
		public int AddRaw(string strRawData)
		{
			return ReportLayoutAddRawF(strRawData);
		}

		/// <param name="strBarcodeType">Type (See documentation)</param>
		/// <param name="strData">Barcode data</param>
		/// <param name="height">Height in pixels</param>
		/// <param name="narrowBarWidth">Width of narrow bars in pixels (Set to 0 to use default of 2)</param>
		/// <param name="wideBarWidth">Width of wide bars in pixels (Set to 0 to use default of 6)</param>
		/// <param name="textVisible">1=Draw characters below bars, 0=Do not</param>
		/// <param name="strFlags">Flags (See documentation)</param>
		public int AddBarcode(string strBarcodeType, string strData, int height, int narrowBarWidth, int wideBarWidth, int textVisible, string strFlags)
		{
			return ReportLayoutAddBarcodeF(strBarcodeType, strData, height, narrowBarWidth, wideBarWidth, textVisible, strFlags);
		}

		/// <param name="strLogoID">Logo ID (See documentation)</param>
		/// <param name="nWidth">Width (If not known should set to 0)</param>
		/// <param name="nHeight">Height (If not known should set to 0)</param>
		/// <param name="strFlags">Flags (See documentation)</param>
		public int AddLogo(string strLogoID, int nWidth, int nHeight, string strFlags)
		{
			return ReportLayoutAddLogoF(strLogoID, nWidth, nHeight, strFlags);
		}

		public int PageBreak()
		{
			return ReportLayoutPageBreakF();
		}

		/// <param name="nOption">Option</param>
		/// <param name="strOptionParam">Parameters for option</param>
		public int SetOption(int nOption, string strOptionParam)
		{
			return ReportLayoutSetOptionF(nOption, strOptionParam);
		}

		/// <param name="strFileName">Image filename</param>
		/// <param name="nWidthInPixels">Desired width in pixels (0 to use actual width)</param>
		/// <param name="nHeightInPixels">Desired height in pixels (0 to use actual height)</param>
		/// <param name="nAlignment">Alignment</param>
		/// <param name="strFlags">Flags (See documentation)</param>
		public int AddImage(string strFileName, int nWidthInPixels, int nHeightInPixels, int nAlignment, string strFlags)
		{
			return ReportLayoutAddImageF(strFileName, nWidthInPixels, nHeightInPixels, nAlignment, strFlags);
		}

		/// <param name="strFileName">Image filename</param>
		/// <param name="nWidthInPixels">Desired width (0 to use actual width)</param>
		/// <param name="nHeightInPixels">Desired height (0 to use actual height)</param>
		/// <param name="nWidthInPct">Width in % (0 if not in table)</param>
		/// <param name="nAlign">Alignment</param>
		/// <param name="nDrawBorders">0=No borders; 1=Borders</param>
		/// <param name="strFlags">Flags (See documentation)</param>
		public int AddTableCellImage(string strFileName, int nWidthInPixels, int nHeightInPixels, int nWidthInPct, int nAlign, int nDrawBorders, string strFlags)
		{
			return ReportLayoutAddTableCellImageF(strFileName, nWidthInPixels, nHeightInPixels, nWidthInPct, nAlign, nDrawBorders, strFlags);
		}

		/// <param name="strFreq">At what frequency should header reprint? (See documentation)</param>
		/// <param name="strFlags">Flags (See documentation)</param>
		public int BeginHeader(string strFreq, string strFlags)
		{
			return ReportLayoutBeginHeaderF(strFreq, strFlags);
		}

		public int EndHeader()
		{
			return ReportLayoutEndHeaderF();
		}

		/// <param name="strFlags">Flags (See documentation)</param>
		public int BeginFooter(string strFlags)
		{
			return ReportLayoutBeginFooterF(strFlags);
		}

		public int EndFooter()
		{
			return ReportLayoutEndFooterF();
		}
	}
}
