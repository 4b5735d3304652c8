/*
 * Holds fixed relative folder paths, the data file name, the application name and version, date
 * and number format strings and server script paths as compile-time constants. It also declares
 * status and proxy settings as instance fields, so each clsConstant object keeps its own copy of
 * them.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Common
{
	public class clsConstant
	{
		//files, paths and stuff
		public const string pcInvoices = "\\Data\\Invoices\\";
        /// <summary>
        /// Each of these folder paths starts and ends with a backslash, so appending one to a base
        /// folder and then adding a file name needs no extra separator.
        /// </summary>
        public const string pcImports = "\\Data\\Imports\\";
		public const string pcFeesXML = "\\Data\\Lookup\\";
		public const string pcArchiveXML = "\\Data\\Archive\\";
		public const string pcRejectXML = "\\Data\\Reject\\";
		public const string pcDataXML = "\\Data\\";
		public const string pcXML = "eFees.xml";
        public const string pcAttahedFile = @"Data\Attached\";

		public const string scAPP_NAME = "Daldavo - Offline";
        public const string scAPP_VERSION = "2.03.01";
		public string gStr_Status;
		public const string scVersionDateStamp = "03/08/10";
		//proxy settings
		public string g_strProxyName;
		public string g_strProxyPasswordReqd;
		public string g_strProxyUserID;
		public string g_strProxyPassword;
		public string g_strPort;
		public bool g_IsProxy;
		//hard coded application settings



		public const string scFMT_DEFALUTDATE_ISO = "yyyy-MM-dd";
		//Format ISO
		public const string scFMT_DATE_ISO = "yyyy-MM-dd";
		/// <summary>
		/// HH gives a 24-hour clock, so times after noon sort correctly as text.
		/// </summary>
		public const string scFMT_DATETIME_ISO = "yyyy-MM-dd HH:mm:ss";
		//Format Mediuem dd mmm yyyy where mmm is short month name
		public const string scFMT_DATE_MEDIUM = "dd MMM yyyy";
		public const string scFMT_NUMBER = "0";
		/// <summary>
		/// Produces a 14-digit stamp with no separators that is valid in file names and sorts in
		/// time order.
		/// </summary>
		public const string scFMT_FILE_NAME = "yyyyMMddHHmmss";
        public const string scFMT_FESSABLE_DATE = "dd/MM/yyyy";
		//server stuff
		public const string scASP_SubmitInvoice = "functions/SubmitInvoice_test.asp";
		public const string scASP_EnumSystemFiles = "functions/EnumSystemFiles.asp";
	}
}
