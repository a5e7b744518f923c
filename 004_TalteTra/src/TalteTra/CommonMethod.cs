/*
 * Checks and parses date strings. IsDate accepts 6 to 22 characters holding exactly two '/' or
 * exactly two '-' separators, then lets DateTime.TryParse decide. DateFormat parses strictly as
 * month/day/year.
 */
using System;
using System.Globalization;

namespace TalteTra
{
    public class CommonMethod
    {
        public static bool IsDate(string InputDate)
        {
            if (InputDate.Length < 6 || InputDate.Length > 22)
                return false;

            if (BackSlash(InputDate, "/") == 2 || BackSlash(InputDate, "-") == 2)
            {
                DateTime dumyDatetime;
                // TryParse without a provider uses the current culture, so day and month order
                // depends on it.
                return DateTime.TryParse(InputDate, out dumyDatetime);
            }
            else
            {
                return false;
            }
        }
        private static int BackSlash(string text, string StoreChar)
        {
            int BackCount = 0;
            int TotalCount = 0;
            do
            {
                // Counts occurrences by searching the remaining tail each pass; for "12/05/2020"
                // with "/" it finds indexes 2 and 5, returning 2.
                int IndexChar = text.Substring(TotalCount, text.Length - TotalCount).IndexOf(StoreChar);
                if (IndexChar >= 0)
                {
                    BackCount++;
                    TotalCount += IndexChar;
                }
                else
                {
                    break;
                }
                TotalCount++;

            } while (TotalCount < text.Length);

            return BackCount;
        }



        public static DateTime DateFormat(string date)
        {
            // ParseExact throws FormatException unless the input matches MM/dd/yyyy exactly.
            return DateTime.ParseExact(date, "MM/dd/yyyy", new CultureInfo("en-GB"));

        }


    }
}
