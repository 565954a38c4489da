/*
 * Static helpers for strings and files, with no shared state, so the methods can be called in any
 * order. One group adds or strips a prefix or suffix that defaults to a backslash. Another takes
 * substrings with clamped bounds, with Mid counting from 1. The numeric helpers read text through
 * ASCII bytes, so any non-ASCII character counts as a non-digit. The DBCS helpers decide what
 * counts as wide by looking at encoded byte values. FileLength returns -1 rather than throwing
 * when the file cannot be measured.
 */
using System;
using System.Text;
using System.IO;



namespace QUAROTRO
{
    internal static class StringExtensions
    {
        //****************************************************************
        //* Swap Data by ByRef.
        //****************************************************************
        public static void Swap<T>(ref T ThisObj, ref T OtherObj)
        {
            // The ref parameters let the caller's own variables trade values through one
            // temporary.
            T temp = ThisObj;
            ThisObj = OtherObj;
            OtherObj = temp;
        }

        //****************************************************************
        //* Left Close.
        //****************************************************************
        public static string LeftIn(string str, string sign = @"\")
        {
            // An empty input returns the sign alone, so LeftIn("") gives "\" rather than "".
            if (string.IsNullOrEmpty(str))
                return sign;
            else if (string.IsNullOrEmpty(sign))
                return str;
            else
            {
                // Only one sign is added, and only when the string does not already start with it:
                // "dir" becomes "\dir", while "\dir" and "\\dir" are returned unchanged.
                if (str.Length < sign.Length || str.Substring(0, sign.Length) != sign)
                    str = sign + str;
                return str;
            }
        }

        //****************************************************************
        //* Left Open.
        //****************************************************************
        public static string LeftOut(string str, string sign = @"\")
        {
            if (string.IsNullOrEmpty(str))
                return "";
            else if (string.IsNullOrEmpty(sign))
                return str;
            else
            {
                // At most one leading sign is removed, so "\\x" (two backslashes) becomes "\x"; a
                // string shorter than the sign is returned as is.
                if (str.Length >= sign.Length)
                    if (str.Substring(0, sign.Length) == sign)
                        str = str.Substring(sign.Length);
                return str;
            }
        }

        //****************************************************************
        //* Right Close.
        //****************************************************************
        public static string RightIn(string str, string sign = @"\")
        {
            // An empty input returns the sign alone, mirroring LeftIn.
            if (string.IsNullOrEmpty(str))
                return sign;
            else if (string.IsNullOrEmpty(sign))
                return str;
            else
            {
                // A string shorter than the sign cannot end with it, so the sign is appended
                // without calling Substring, which would be given a negative start.
                if (str.Length < sign.Length)
                    str += sign;
                else
                {
                    // The sign is compared with the string's tail: "C:\temp" becomes "C:\temp\",
                    // while "C:\temp\" is unchanged.
                    if (str.Substring(str.Length - sign.Length) != sign)
                        str += sign;
                }
                return str;
            }
        }

        //****************************************************************
        //* Right Open.
        //****************************************************************
        public static string RightOut(string str, string sign = @"\")
        {
            if (string.IsNullOrEmpty(str))
                return "";
            else if (string.IsNullOrEmpty(sign))
                return str;
            else
            {
                // At most one trailing sign is removed: "C:\temp\\" (two backslashes) becomes
                // "C:\temp\".
                if (str.Length >= sign.Length)
                    if (str.Substring(str.Length - sign.Length) == sign)
                        str = str.Substring(0, str.Length - sign.Length);
                return str;
            }
        }

        //****************************************************************
        //* Left(str, Length).
        //****************************************************************
        public static string Left(string str, int Length)
        {
            if (string.IsNullOrEmpty(str))
                return "";
            else
            {
                // A negative length is clamped to 0, so the result is "" instead of Substring
                // throwing.
                if (Length < 0)
                    Length = 0;
                // A length at or beyond the string's end returns the whole string: Left("abc", 5)
                // gives "abc".
                if (str.Length > Length)
                    return str.Substring(0, Length);
                else
                    return str;
            }
        }

        //****************************************************************
        //* Mid(str, Start, Length).
        //****************************************************************
        public static string Mid(string str, int start, int Length)
        {
            if (string.IsNullOrEmpty(str))
                return "";
            else
            {
                // Start counts from 1, so Mid("abcdef", 3, 2) gives "cd"; a start below 1 is
                // treated as the first character.
                if (start < 1)
                    start = 1;
                // A negative or too-long length is cut to the characters left after start:
                // Mid("abcdef", 5, 9) gives "ef".
                if (Length < 0 | Length > str.Length - start + 1)
                    Length = str.Length - start + 1;
                // This test must stay after the clamp, because a start past the end makes the
                // clamped length negative; returning "" here keeps Substring from receiving it.
                if (str.Length < start)
                    return "";
                else
                    return str.Substring(start - 1, Length);
            }
        }

        //****************************************************************
        //* Mid(str, Start).
        //****************************************************************
        public static string Mid(string str, int start)
        {
            if (string.IsNullOrEmpty(str))
                return "";
            else
            {
                if (start < 1)
                    start = 1;
                // A start past the end gives ""; otherwise Mid("abcdef", 3) returns "cdef".
                if (str.Length < start)
                    return "";
                else
                    return str.Substring(start - 1);
            }
        }

        //****************************************************************
        //* Right(str, Length).
        //****************************************************************
        public static string Right(string str, int Length)
        {
            if (string.IsNullOrEmpty(str))
                return "";
            else
            {
                // A negative Length becomes 0 and gives "", as in Left.
                if (Length < 0)
                    Length = 0;
                // The start index is the length minus the count: Right("abcdef", 2) starts at 4
                // and gives "ef".
                if (str.Length > Length)
                    return str.Substring(str.Length - Length, Length);
                else
                    return str;
            }
        }

        //****************************************************************
        //* Switch.（0=>*, *=>0）
        //****************************************************************
        public static char Switch(char source, char check1 = '*', char check2 = '\0')
        {
            // A char always gives a one-character string, '\0' included, so this branch is never
            // taken.
            if (string.IsNullOrEmpty(source.ToString()))
                return check1;
            else
                return source == check1 ? check2 : check1;
        }

        /// <summary>
        /// With the defaults, anything other than check1 (empty included) becomes check1, and
        /// check1 becomes check2: SwitchString("A", "A", "B") gives "B", while "B" or "X" gives
        /// "A".
        /// </summary>
        public static string SwitchString(string source, string check1, string check2 = "")
        {
            if (string.IsNullOrEmpty(source))
                return check1;
            else
                return source == check1 ? check2 : check1;
        }

        //****************************************************************
        //* 文字列の数値チェック
        //****************************************************************
        public static bool isAllDigits(string str, bool NullIsTrue = false)
        {
            if (string.IsNullOrEmpty(str))
                return NullIsTrue;
            else
            {
                // ASCII encoding turns each non-ASCII character into '?', which lies outside the
                // byte range 48 to 57 ('0' to '9'), so such text is never all digits.
                byte[] B = Encoding.ASCII.GetBytes(str);
                for (int i = 0; i < B.Length; i++)
                    if (B[i] < 48 | B[i] > 57)
                        return false;
                return true;
            }
        }

        //****************************************************************
        //* 文字列の非数値チェック
        //****************************************************************
        public static bool isNotAllDigits(string str, bool NullIsTrue = true)
        {
            // For any non-empty input this returns the inverse of isAllDigits; the default
            // NullIsTrue of true keeps the two consistent for empty input as well.
            if (string.IsNullOrEmpty(str))
                return NullIsTrue;
            else
            {
                byte[] B = Encoding.ASCII.GetBytes(str);
                for (int i = 0; i < B.Length; i++)
                    if (B[i] < 48 | B[i] > 57)
                        return true;
                return false;
            }
        }

        //****************************************************************
        //* Fix the Length of the String.(固定長化)
        //****************************************************************
        public static string FixString(string Str, int Length)
        {
            // A length of zero or less returns "" whatever the input; otherwise the result is
            // always exactly Length characters long.
            if (Length > 0)
                if (string.IsNullOrEmpty(Str))
                {
                    return new string(' ', Length);
                }
                else
                {
                    // Short strings are padded with spaces on the right and long ones are cut:
                    // FixString("abc", 5) gives "abc  ", and FixString("abcdef", 4) gives "abcd".
                    if (Str.Length < Length)
                        return Str.PadRight(Length, ' ');
                    else if (Str.Length == Length)
                        return Str;
                    else
                    {
                        return Str.Substring(0, Length);
                    }

                }
            else
            {
                return "";
            }
        }

        //****************************************************************
        //* Change a String to Integer.
        //****************************************************************
        public static int ToInteger(string str)
        {
            if (string.IsNullOrEmpty(str))
                return 0;
            else
            {
                // Digits are collected in order and every other character is skipped, so "1,234"
                // gives 1234.
                byte[] stB = Encoding.ASCII.GetBytes(str);
                int number = 0;
                bool isNegative = false;
                for (int j = 0; j < stB.Length; j++)
                {
                    // The checked block throws OverflowException when the digits exceed
                    // int.MaxValue, rather than wrapping to a wrong value.
                    if (stB[j] > 47 & stB[j] < 58)
                        number = checked(number * 10 + (stB[j] - 48));
                    else
                        if (stB[j] == 45)
                        isNegative = true;
                }
                if (isNegative)
                    return -number;
                else
                    return number;
            }
        }

        //****************************************************************
        //* Change a char to int value.
        //****************************************************************
        public static int ToValue(char ch)
        {
            if (string.IsNullOrEmpty(ch.ToString()))
                return 0;
            else
            {
                try
                {
                    // Convert.ToByte throws OverflowException for a char above 255; the catch
                    // turns that into 0.
                    byte i = Convert.ToByte(ch);

                    if (i > 47 & i < 58)
                    {
                        // Subtracting 48 maps '0' to '9' onto 0 to 9: '7' is byte 55, so the
                        // result is 7. Any other character gives 0, so 0 cannot tell a real '0'
                        // from a non-digit.
                        return i - 48;
                    }
                    else
                    {
                        return 0;
                    }

                }
                catch (Exception)
                {
                    return 0;
                }
            }
        }

        //****************************************************************
        //* Count a String.
        //****************************************************************
        public static int Count(string str, char Check = ',')
        {
            if (string.IsNullOrEmpty(str))
                return 0;
            else
            {
                int ret = 0;
                // Only exact matches of the single character count: "a,b,c" gives 2, which is one
                // less than the number of comma-separated fields.
                for (int i = 0; i < str.Length; i++)
                    if (str[i] == Check)
                        ret += 1;
                return ret;
            }
        }

        //****************************************************************
        //* Count a DBCS characters.
        //****************************************************************
        public static int countDBCS(string str, bool CountHighBit = true)
        {
            if (string.IsNullOrEmpty(str))
                return 0;
            else
            {
                int ret = 0;

                // UTF-32 here is little-endian with four bytes per code point, so B[i] is the low
                // byte and B[i+1] and B[i+2] are the higher bytes.
                byte[] B = Encoding.UTF32.GetBytes(str);
                for (int i = 0; i < B.Length; i += 4)
                {
                    // Any code point above U+00FF has a non-zero higher byte and is counted as
                    // wide: in "aé漢", the character 漢 (U+6F22) has B[i+1] = 0x6F.
                    if (B[i + 2] > 0 | B[i + 1] > 0)
                        ret += 1;
                    else
                    {
                        // Code points U+0080 to U+00FF count only when CountHighBit is set, so "é"
                        // (0xE9) counts by default but plain ASCII never does.
                        if (CountHighBit && B[i] > 127)
                            ret += 1;
                    }

                }

                return ret;
            }
        }

        //****************************************************************
        //* DBCS check.
        //****************************************************************
        public static bool HaveDBCS(ref string str)
        {
            if (string.IsNullOrEmpty(str))
                return false;
            else
            {
                // UTF-8 writes ASCII as one byte and any other character as several, so the byte
                // count exceeds the char count exactly when a non-ASCII character is present: "aé"
                // gives 3 bytes against 2 chars.
                byte[] strW = Encoding.UTF8.GetBytes(str);

                return (strW.Length != str.Length);
            }
        }

        public static bool isTimeFormat(ref string str)
        {
            if (string.IsNullOrEmpty(str))
                return false;
            else
            {
                // Only the exact "HH:MM:SS" layout is accepted, with two digits per field and
                // colons at indexes 2 and 5, so "9:00:00" fails on its length.
                if (str.Length == 8)
                {
                    if (str[2] == ':' && str[5] == ':')
                    {
                        string hh = str.Substring(0, 2);
                        string mm = str.Substring(3, 2);
                        string ss = str.Substring(6, 2);
                        // Once each field is known to be two digits, ordinal comparison orders
                        // them like numbers, so hours must be 00 to 23 and minutes and seconds 00
                        // to 59: "23:59:59" passes and "24:00:00" fails.
                        if (isAllDigits(hh) && string.CompareOrdinal(hh, "24") < 0 && isAllDigits(mm) && string.CompareOrdinal(mm, "60") < 0 && isAllDigits(ss) && string.CompareOrdinal(ss, "60") < 0)
                            return true;
                    }
                }
                return false;
            }
        }

        //****************************************************************
        //* ファイルの長さ（nullはエラー）
        //****************************************************************
        public static long FileLength(ref string FilePath)
        {
            if (string.IsNullOrEmpty(FilePath))
                return -1L;
            else
            {
                // File.Exists is false for a missing file and for a directory path, and both give
                // -1.
                if (File.Exists(FilePath))
                {
                    try
                    {
                        // Any exception while reading the length is swallowed and falls through to
                        // -1, so -1 covers an empty path, a missing file and a read failure alike,
                        // while 0 still means an empty file.
                        FileInfo fileInfo = new FileInfo(FilePath);
                        return fileInfo.Length;
                    }
                    catch (Exception)
                    {
                    }
                }

                return -1L;
            }
        }
    }

}
