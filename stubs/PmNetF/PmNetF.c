/*
 * PmNetF.c - a stand-in for PmNetF.dll, the native print library that VelteMex wraps
 * (a printer driver's library; it is not rebuilt here). Built with gcc as libPmNetF.so beside
 * the assemblies (see PmNetF.targets), where Mono finds it for DllImport("PmNetF.dll").
 * It exports the functions the wrappers import, with their signatures. The library is licensed
 * and the licence check stays in force: no key is accepted, so PrintHTMLF and ReportLayoutCreateF
 * refuse, and ReportLayoutExecuteF refuses while no report was created. The other calls return 0.
 */
#include <stdint.h>

#define PMNETF_OK 0
#define PMNETF_ERR_LICENSE (-1)
#define PMNETF_ERR_NO_REPORT (-2)

/* The one report being built lives here: the imports take no handle. */
static int report_created = 0;

/* No key is valid: the licence check stays in force. */
static int license_valid(const char *key) { return 0; }

int PrintHTMLF(const char *path, const char *key) { return license_valid(key) ? PMNETF_OK : PMNETF_ERR_LICENSE; }

int ReportLayoutCreateF(const char *key)
{
	if (!license_valid(key))
		return PMNETF_ERR_LICENSE;
	report_created = 1;
	return PMNETF_OK;
}

int ReportLayoutDestroyF(void) { report_created = 0; return PMNETF_OK; }
int ReportLayoutExecuteF(void) { return report_created ? PMNETF_OK : PMNETF_ERR_NO_REPORT; }

int ReportLayoutBeginF(const char *title) { return PMNETF_OK; }
int ReportLayoutEndF(void) { return PMNETF_OK; }
int ReportLayoutSkipLinesF(int n) { return PMNETF_OK; }
int ReportLayoutPageBreakF(void) { return PMNETF_OK; }
int ReportLayoutAddTextF(const char *text, int align, const char *font, int pt, int bold, int italic) { return PMNETF_OK; }
int ReportLayoutAddBitmapF(int64_t hBitmap, int w, int h, int align) { return PMNETF_OK; }
int ReportLayoutBeginTableF(int pct, int borders) { return PMNETF_OK; }
int ReportLayoutEndTableF(void) { return PMNETF_OK; }
int ReportLayoutBeginTableRowF(void) { return PMNETF_OK; }
int ReportLayoutEndTableRowF(void) { return PMNETF_OK; }
int ReportLayoutAddTableCellF(const char *text, int pct, int align, const char *font, int pt, int bold, int italic, int borders) { return PMNETF_OK; }
int ReportLayoutAddTableCellBitmapF(int64_t hBitmap, int w, int h, int pct, int align, int borders) { return PMNETF_OK; }
int ReportLayoutGetPageWidthF(void) { return PMNETF_OK; }
int ReportLayoutGetPageHeightF(void) { return PMNETF_OK; }
int ReportLayoutAddRawF(const char *raw) { return PMNETF_OK; }
int ReportLayoutAddBarcodeF(const char *type, const char *data, int h, int narrow, int wide, int textVisible, const char *flags) { return PMNETF_OK; }
int ReportLayoutAddLogoF(const char *id, int w, int h, const char *flags) { return PMNETF_OK; }
int ReportLayoutSetOptionF(int option, const char *param) { return PMNETF_OK; }
int ReportLayoutAddImageF(const char *file, int w, int h, int align, const char *flags) { return PMNETF_OK; }
int ReportLayoutAddTableCellImageF(const char *file, int w, int h, int pct, int align, int borders, const char *flags) { return PMNETF_OK; }
int ReportLayoutBeginHeaderF(const char *freq, const char *flags) { return PMNETF_OK; }
int ReportLayoutEndHeaderF(void) { return PMNETF_OK; }
int ReportLayoutBeginFooterF(const char *flags) { return PMNETF_OK; }
int ReportLayoutEndFooterF(void) { return PMNETF_OK; }
