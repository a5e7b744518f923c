/*
 * Spells whole numbers as Persian words. An instance holds a value and a style, and Convert picks
 * one of two spellings. One cuts the number into three-digit groups, spells each with
 * ConvertHundreds and joins them with scale words from dah2. The other walks every digit against
 * the bydah3 position table and caps input at 13 digits. The static helpers work on the number's
 * text: a value containing the culture's decimal separator is split there, and each side is
 * spelled as its own integer.
 */
using System;
using System.Text.RegularExpressions;
using System.Text;
using System.Globalization;


namespace AppControls
{
    public class MyNumberConverter
    {
        public enum ConvertStyle
    {
        Asian, English
    }
    private long _amount;
    private ConvertStyle _style;
    private string[] unit = new string[] {"", "یک", "دو", "سه", "چهار", "پنج",
            "شش", "هفت", "هشت", "نه", "ده"};
    private string[] dah = new string[] {"ده", "یازده", "دوازده", "سیزده", "چهارده",
            "پانزده", "شانزده", "هفده", "هجده", "نوزده"};
    private string[] yek = new string[] {"", "ده", "بیست", "سی", "چهل",
            "پنجاه", "شصت", "هفتاد", "هشتاد", "نود"};
    private string[] dah2 = new string[] {"", "صد", "هزار", "ملیون",
            "میلیارد", "تریلیون", "کودراپ", "مودراپ", "زودراپ"};
    // Per digit position from the right: "" is the units digit; otherwise the first digit is the
    // 1-based index of the scale word, and a second character marks a tens position.
    private string[] dah3 = new string[] {"", "10", "2"};
    private string[] bydah2 = new string[] { "", "صد", "هزار", "ملیون", "میلیاردتا", "تریلیونتا", "کودراپتا", "مودراپتا" };
    /// <summary>
    /// bydah3 holds one code per position from the right and is read like dah3, but it indexes
    /// bydah2. Position 4 ("3") takes bydah2[2], position 5 ("30") is that group's tens digit, and
    /// position 6 ("2") takes the hundreds word.
    /// </summary>
    private string[] bydah3 = new string[] { "", "10", "2", "3", "30", "2", "4", "40", "2", "5", "50", "2", "6" };

    public MyNumberConverter(long amount, ConvertStyle style)
    {
        _amount = amount;
        _style = style;
    }

    public long Amount
    {
        get { return _amount; }
    }

    public ConvertStyle Style
    {
        get { return _style; }
    }

    /// <summary>
    /// Uses the Asian style and wraps the result in "مبلغ ... ریال". Values outside the int range,
    /// or text in exponent form, fail the int parse and give an empty string.
    /// </summary>
    public static string ConvertAmountToWord(double vValue)
    {
            int n;
            double ID = 0;
            string DecSp = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
            string m_strValue = vValue.ToString();
            if (!m_strValue.Contains(DecSp))
            {
                if (Int32.TryParse(System.Convert.ToString(vValue), out n))
                {
                    MyNumberConverter obj = new MyNumberConverter(n, MyNumberConverter.ConvertStyle.Asian);
                    return "مبلغ " + (obj.Convert() + " ریال");
                }
            }
            else
            {
                if (Double.TryParse(System.Convert.ToString(vValue), out ID))
                {

                    int HNum = m_strValue.IndexOf(DecSp);
                    // The fraction text is spelled as an integer, so leading zeros vanish: "12.05"
                    // becomes the words for 12 and for 5, joined by " و ".
                    string Dec = (HNum < 0 || m_strValue.EndsWith(DecSp)) ? "" : m_strValue.Substring(HNum + DecSp.Length);
                    string Num = ((HNum < 0) || m_strValue.EndsWith(DecSp)) ? "" : m_strValue.Substring(0, HNum);
                    string ResultNum = string.Empty;

                    int NumVal, DecVal;
                    if (!Int32.TryParse(Num, out NumVal) || !Int32.TryParse(Dec, out DecVal)) return string.Empty;
                    MyNumberConverter obj = new MyNumberConverter(NumVal, MyNumberConverter.ConvertStyle.Asian);
                    ResultNum = obj.Convert();
                    obj = new MyNumberConverter(DecVal, MyNumberConverter.ConvertStyle.Asian);
                    ResultNum = "مبلغ " + (ResultNum + " و " + obj.Convert()) + " ریال";
                    return ResultNum;
                }
            }
        return string.Empty;
    }
    /// <summary>
    /// Splits the value the same way as ConvertAmountToWord, but uses the English style, adds no
    /// currency words and joins the two sides with " point ". A null value returns an empty string.
    /// </summary>
    public static string Convert(object vValue)
    {
        int n;
        double ID = 0;
        if (vValue == null) return string.Empty;
        string DecSp = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
        string m_strValue = vValue.ToString();
        if (!m_strValue.Contains(DecSp))
        {
            if (Int32.TryParse(System.Convert.ToString(vValue), out n))
            {
                MyNumberConverter obj = new MyNumberConverter(n, MyNumberConverter.ConvertStyle.English);
                return obj.Convert();
            }
        }
        else
        {
            if (Double.TryParse(System.Convert.ToString(vValue), out ID))
            {

                int HNum = m_strValue.IndexOf(DecSp);
                string Dec = (HNum < 0 || m_strValue.EndsWith(DecSp)) ? "" : m_strValue.Substring(HNum + DecSp.Length);
                string Num = ((HNum < 0) || m_strValue.EndsWith(DecSp)) ? "" : m_strValue.Substring(0, HNum);
                string ResultNum = string.Empty;

                int NumVal, DecVal;
                if (!Int32.TryParse(Num, out NumVal) || !Int32.TryParse(Dec, out DecVal)) return string.Empty;
                MyNumberConverter obj = new MyNumberConverter(NumVal, MyNumberConverter.ConvertStyle.English);
                ResultNum = obj.Convert();
                obj = new MyNumberConverter(DecVal, MyNumberConverter.ConvertStyle.English);
                ResultNum = ResultNum + " point " + obj.Convert();
                return ResultNum;
            }
        }

        return string.Empty;
    }

    public string Convert()
        {
        string str = string.Empty;

        switch (Style)
        {
            case ConvertStyle.English:
                str = System.Convert.ToString(_ConvertEnglish());
                break;
            case ConvertStyle.Asian:
                str = System.Convert.ToString(_ConvertAsian());
                break;
        }

        return str;
        }

        /// <summary>
        /// Trace for 1234567: the pass with Lev 3 sets res to the words for "567". The pass with
        /// Lev 6 prefixes "234" with dah2[2]. The last pass finds only "1" left, uses it as is and
        /// prefixes it with dah2[3]. Higher groups that are 000 are skipped, so 1000500 gets no
        /// thousands word.
        /// </summary>
        private object _ConvertEnglish()
        {
            if (Amount == 0) return "صفر";

                string val = Amount.ToString();
                string res = string.Empty;
                string str = string.Empty;

                int Lev = 3;
                string amn = val;
                int Len = 0;

                do
                {
                    bool EC = false;

                    if (Lev > 3) EC = true;

                    if (amn.Length >= 4)
                    {
                        amn = val.Substring(val.Length - Lev, 3);
                    }

                    if (EC && System.Convert.ToInt32(amn) != 0)
                    {
                        // Lev / 3 gives the scale index: 6 gives 2, 9 gives 3, and 12 gives 4.
                        res = (ConvertHundreds(System.Convert.ToInt32(amn)) + " " + dah2[Lev / 3] + " " + res);
                    }
                    else if (!EC)
                    {
                        res = (ConvertHundreds(System.Convert.ToInt32(amn)));
                    }

                    Len += amn.Length;
                    // Len counts the digits already consumed, so amn becomes the unprocessed left
                    // part. The next pass cuts it to three digits only when four or more remain.
                    amn = val.Substring(0, val.Length - Len);
                    Lev += 3;

                } while (val.Length > Len);

                return ConvertWhile(res);
        }

        /// <summary>
        /// Number is expected in 0..999, and i is the digit position from the right. For 215, the
        /// hundreds digit gives "دو صد". The tens digit 1 pairs with the 5 to take dah[5], and i is
        /// lowered to skip the units. No "و" is placed between parts.
        /// </summary>
        private string ConvertHundreds(int Number)
        {
            string toWords = Number.ToString();
            int[] n = new int[toWords.Length];
            for (int i = n.Length; i >= 1; i--)
            {
                n[i - 1] = System.Convert.ToInt32(toWords.Substring(i - 1, 1));
            }

            int nn = 0;
            int cn = 0;
            string word = string.Empty;
            string Ander = string.Empty;
            string tn = string.Empty;
            string DTG = string.Empty;
            for (int i = n.Length; i >= 1; i--)
            {

                nn = n.Length - i;
                cn = n[nn];

                DTG = dah3[i - 1];
                tn = DTG == "" ? "" : dah2[System.Convert.ToInt32(DTG.Substring(0, 1)) - 1];

                if (DTG == "")
                {
                    word += Ander + unit[cn];
                }
                else if (DTG.Length == 2 & cn != 0)
                {
                    if (cn == 1)
                    {
                        int cn1 = n[nn + 1];
                        word = (word + Ander) + (dah[cn1] + " " + tn);
                        i -= 1;
                    }
                    else
                    {
                        word = (word + Ander) + (yek[cn] + " " + tn);
                    }
                }
                else if (cn != 0)
                {

                    word = (word + Ander) + (unit[cn] + " " + tn);

                }

                Ander = " ";
            }
            return word;
        }

        /// <summary>
        /// Trace for 25000: position 5 holds 2 and the next digit is nonzero, so only yek[2] is
        /// written. Position 4 adds unit[5] with "هزار". The zero digits add nothing, which gives
        /// "بیست پنج هزار".
        /// </summary>
        private object _ConvertAsian()
        {
            string val = Amount.ToString();
            if (Amount == 0) return "صفر";
            if (val.Length > 13) return "بینهایت";
            int[] n = new int[val.Length];
            for (int i = n.Length; i >= 1; i--)
            {

                n[i - 1] = System.Convert.ToInt32(val.Substring(i - 1, 1));
            }

            int nn = 0;
            int cn = 0;
            string word = "";
            string Ander = "";
            string tn = "";
            string DTG = "";
            for (int i = n.Length; i >= 1; i--)
            {

                nn = n.Length - i;
                cn = n[nn];

                DTG = bydah3[i - 1];
                tn = DTG == "" ? "" : bydah2[System.Convert.ToInt32(DTG.Substring(0, 1)) - 1];

                if (DTG == "")
                {
                    word = word + Ander + unit[cn];
                }
                else if (DTG.Length == 2 & cn != 0)
                {
                    // cn1 is the digit to the right of the tens digit. It always exists because a
                    // tens position is never the last one.
                    int cn1 = n[nn + 1];
                    if (cn == 1)
                    {
                        word = (word + Ander) + (dah[cn1] + " " + tn);
                        i -= 1;
                    }
                    else
                    {
                        // When the units digit is zero, the tens word takes the group's scale word
                        // itself, since the units position adds none.
                        if (cn1 == 0)
                        {
                            word = (word + Ander) + (yek[cn] + " " + tn);
                        }
                        else
                        {
                            word = word + Ander + yek[cn];
                        }
                    }
                }
                else if (cn != 0)
                {
                    word = (word + Ander) + (unit[cn] + " " + tn);

                }
                else if (i % 3 == 1 && nn >= 2 && n[nn - 1] == 0 && n[nn - 2] != 0)
                {
                    // A group with only its hundreds digit set still takes its scale word.
                    word = word + Ander + tn;
                }

                Ander = " ";
            }

            return ConvertWhile(word);
        }

        /// <summary>
        /// The builders leave double and trailing spaces wherever a zero digit or an empty scale
        /// word is appended. This collapses each whitespace run to one space and trims both ends.
        /// </summary>
        private string ConvertWhile(string wordPt)
        {
            Regex objReg = new Regex("\\s+");
            return objReg.Replace(wordPt, " ").Trim();
        }
    }
}
