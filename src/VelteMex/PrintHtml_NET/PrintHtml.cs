using System.Runtime.InteropServices;
using System.Runtime;

namespace VelteMex.PrintHtml_NET
{
	/// <summary>
	/// Summary description for PrintHtml_NET.
	/// </summary>
    public class PrintHtml
	{
		/// <summary>
		/// The DLL is resolved by name at the first call, so a missing PmNetF.dll shows up as a
		/// DllNotFoundException there, not when the object is built.
		/// </summary>
		[DllImport("PmNetF.dll")]
		extern static int PrintHTMLF(string strPathFileName, string strLicenseKey);

        public PrintHtml()
		{
		}

		/// <param name="strPathFileName">HTML(or URL) source file</param>
		/// <param name="strLicenseKey">License string</param>
		/// <returns>Execute result</returns>
        public int Print(string strPathFileName, string strLicenseKey)
		{
			int ret = 0;

			// The native result code is passed back unchanged and never checked here.
			ret = PrintHTMLF(strPathFileName, strLicenseKey);

			return ret;
		}
	}
}
