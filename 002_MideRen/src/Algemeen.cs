/*
 * Extracts numbered fields from pipe-separated text and stores length-capped strings in DataRow
 * columns.
 */
using System;
using System.Data;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MideRen
{
	[StandardModule]
	internal sealed class Algemeen
	{
		/// <summary>
		/// Field numbers are 1-based: "a|b|c" with "2" gives "b", and a number past the end gives
		/// "".
		/// </summary>
		public static string GetField(string lsTemp, string liField)
		{
			lsTemp = Strings.Trim(lsTemp);
			string GetField;
			int j = 0;
			GetField = "";
			while (true)
			{
				int i = Strings.InStr(lsTemp, "|", CompareMethod.Binary);
				j = checked(j + 1);
				string lsTemp2;
				if (i > 0)
				{
					lsTemp2 = Strings.Mid(lsTemp, 1, i - 1);
					lsTemp = Strings.Mid(lsTemp, i + 1);
				}
				else
				{
					lsTemp2 = Strings.Trim(lsTemp);
					lsTemp = "";
				}
				if (j == Conversions.ToDouble(liField))
				{
					GetField = Strings.Trim(lsTemp2);
					break;
				}
				// Stops when nothing remains, so "a|" gives "" for field 2.
				if (Operators.CompareString(Strings.Trim(lsTemp), "", false) == 0)
				{
					break;
				}
			}
			return GetField;
		}
		public static void DataWrite(DataRow drDatarow, string lsVeld, string lsValue, int liLengte)
		{
			// Cuts the value to liLengte characters first, then trims it.
			drDatarow[lsVeld] = Strings.Trim(Strings.Left(lsValue, liLengte));
		}
	}
}
