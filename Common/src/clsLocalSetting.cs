/*
 * Reads culture settings and converts between strings, numbers and dates. GetShortDateFormat,
 * GetDateSeparator and GetDecimalSep all go through GetUserLocaleInfo, which picks a
 * CultureInfo.CurrentCulture property by code. ConvertNumericToISO uses GetDecimalSep to turn the
 * local decimal mark into a dot. On failure, ConvertNumericToISO shows a message box and returns
 * an empty string, while the date conversions raise the error again with the class and procedure
 * name added to its Source.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Common
{
	public class clsLocalSetting
	{
		private const int LOCALE_SDECIMAL = 14;
		private const int LOCALE_SDATE = 29;
		private const int LOCALE_SSHORTDATE = 31;

		public clsLocalSetting()
		{
		}


		//********************************************************************
		//Get Locale date seperator
		//********************************************************************

		public string GetShortDateFormat()
		{
			return GetUserLocaleInfo(LOCALE_SSHORTDATE);
		}

		public string GetDateSeparator()
		{
			return GetUserLocaleInfo(LOCALE_SDATE);
		}

		/// <summary>
		/// Cuts the text at its first NUL character. InStr is 1-based, so "ab\0c" gives i = 3 and
		/// Left(…, 2) returns "ab". Text with no NUL is returned unchanged.
		/// </summary>
		public string StrFromSz(string szTmp)
		{
			string functionReturnValue = null;
			int i = 0;
			i = Strings.InStr(1, szTmp, "\0", CompareMethod.Binary);
			if (i != 0)
			{
				functionReturnValue = Strings.Left(szTmp, i - 1);
			}
			else
			{
				functionReturnValue = szTmp;
			}

			return functionReturnValue;
		}

		/// <summary>
		/// Only LOCALE_SSHORTDATE and LOCALE_SDECIMAL have their own branches. Every other code,
		/// including LOCALE_SDATE, returns the culture's date separator.
		/// </summary>
		public string GetUserLocaleInfo(long dwLCType)
		{
			string functionReturnValue = null;
			if (dwLCType == LOCALE_SSHORTDATE)
			{
                functionReturnValue = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
			}
			else if (dwLCType == LOCALE_SDECIMAL)
			{
				// The decimal mark is taken from the currency format of the current culture.
				functionReturnValue = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
			}
			else
			{
				functionReturnValue = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator;
			}



			return functionReturnValue;
		}
		//********************************************************************
		//Convert Strings to NUMERIC
		//Conver Number to ISO
		//
		//********************************************************************

		public string ConvertNumericToISO(string strNumber)
		{
			string functionReturnValue = null;
			try
			{
				// The non-short-circuit `|` evaluates both tests, and empty or non-numeric input
				// is turned into "0" before conversion.
				if (Operators.CompareString(strNumber, string.Empty, false) == 0 | !Information.IsNumeric(strNumber))
				{
					strNumber = "0";
				}
				//Ensure no precision beyond 2 dp
				decimal dConverted = System.Convert.ToDecimal(strNumber);
				// Rounds to two decimals by formatting and then parsing back in the current
				// culture. For example, 1234.567 becomes "1,234.57" and then 1234.57. The decimal
				// keeps that scale of two, so 5 ends up as 5.00.
				dConverted = Conversions.ToDecimal(dConverted.ToString("###,###,###.00"));
				// Decimal ToString uses the local mark, for example "1234,57", which becomes
				// "1234.57" whatever the culture.
				functionReturnValue = Strings.Replace(Conversions.ToString(dConverted), GetDecimalSep(), ".", 1, -1, CompareMethod.Binary);

			}
			catch (Exception e)
			{
				ProjectData.SetProjectError(e);
				functionReturnValue = "";
				Interaction.MsgBox(e.Message, MsgBoxStyle.OkOnly, null);
				ProjectData.ClearProjectError();
			}

			return functionReturnValue;
		}
		public string GetDecimalSep()
		{
			return GetUserLocaleInfo(LOCALE_SDECIMAL);
		}

		//********************************************************************
		//Convert Strings to ISO
		//Conver Date to ISO
		//********************************************************************
		public string ConvertDateToISO(string strDate)
		{
			string functionReturnValue = null;
			string STR_ProcName = "::ConvertDateToISO";
			try
			{

				// The date is parsed by VB rules for the current culture and written in the same
				// pattern as scFMT_DATE_ISO.
				functionReturnValue = Conversions.ToDate(strDate).ToString("yyyy-MM-dd");
			}
			catch (Exception e)
			{
				ProjectData.SetProjectError(e);
				functionReturnValue = "";
				// Err.Raise throws, so the caller gets an exception whose Source ends with
				// "->clsLocalSetting::ConvertDateToISO" instead of the empty string.
				Information.Err().Raise(Information.Err().Number, Information.Err().Source + "->" + Versioned.TypeName(this) + STR_ProcName, Information.Err().Description);
				ProjectData.ClearProjectError();
			}

			return functionReturnValue;
		}
		//********************************************************************
		//Convert Our ISO Format to Culture Format
		//********************************************************************
		public DateTime ConvertToCultureDateFormat(string strDate)
		{
			DateTime functionReturnValue = default(DateTime);
			string STR_ProcName = "::ConvertToCultureDateFormat";
			try
			{
				// Parsing uses a copy of the current culture's date patterns.
				System.Globalization.DateTimeFormatInfo dtFI = System.Globalization.DateTimeFormatInfo.CurrentInfo.Clone() as System.Globalization.DateTimeFormatInfo;
				functionReturnValue = System.DateTime.Parse(strDate, dtFI);
				
			}
			catch (Exception e)
			{
				ProjectData.SetProjectError(e);
				Information.Err().Raise(Information.Err().Number, Information.Err().Source + "->" + Versioned.TypeName(this) + STR_ProcName, Information.Err().Description);
				ProjectData.ClearProjectError();
			}

			return functionReturnValue;
		}

		//*** This function compares to see if the date entered is before or after current date
		public bool CheckDate(DateTime EnteredDate, DateTime TodayDate)
		{
			bool functionReturnValue = false;

			DateTime dEnteredDate = new DateTime(1, 1, 1);
			DateTime dTodayDate = new DateTime(1, 1, 1);
			bool bEnteredDate;
			try
			{
				dEnteredDate = Conversions.ToDate(EnteredDate);
				bEnteredDate = true;
			}
			catch (Exception e)
			{
				ProjectData.SetProjectError(e);
				bEnteredDate = false;
				ProjectData.ClearProjectError();
			}

			bool bTodayDate;
			try
			{
				dTodayDate = Conversions.ToDate(TodayDate);
				bTodayDate = true;
			}
			catch (Exception e)
			{
				ProjectData.SetProjectError(e);
				bTodayDate = false;
				ProjectData.ClearProjectError();
			}

			if (bEnteredDate && bTodayDate)
			{
				// Compare returns 0 or more for the same or a later date, so it takes the false
				// branch.
				if (DateTime.Compare(dEnteredDate, dTodayDate) > -1)
				{
					functionReturnValue = false;
					//far date
				}
				else
				{
					functionReturnValue = true;
					//near date
				}
			}
			else
			{
				functionReturnValue = false;
			}


			return functionReturnValue;

		}


	}
}
