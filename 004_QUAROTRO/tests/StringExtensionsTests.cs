/*
 * These xUnit facts pin down the edge cases of the static StringExtensions helpers by calling them
 * directly with fixed inputs. No fact shares state with another. The file-length fact is the
 * exception to plain inputs: it builds its own temporary folder and deletes it afterwards.
 */
using System.IO;
using Xunit;

namespace QUAROTRO.Tests
{
    public class StringExtensionsTests
    {
        [Fact]
        public void SeparatorsAddOrRemoveOneCopyOnly()
        {
            // LeftIn adds a leading backslash only when there is none, so "\\a" comes back
            // unchanged.
            Assert.Equal(@"\", StringExtensions.LeftIn(""));
            Assert.Equal(@"\a", StringExtensions.LeftIn("a"));
            Assert.Equal(@"\\a", StringExtensions.LeftIn(@"\\a"));
            Assert.Equal("", StringExtensions.LeftOut(null));
            // LeftOut strips just one of the two leading backslashes.
            Assert.Equal(@"\a", StringExtensions.LeftOut(@"\\a"));
            // With a null input, RightIn returns only the separator it was given.
            Assert.Equal("/", StringExtensions.RightIn(null, "/"));
            Assert.Equal(@"C:\Temp\", StringExtensions.RightIn(@"C:\Temp"));
            Assert.Equal(@"C:\Temp\", StringExtensions.RightIn(@"C:\Temp\"));
            Assert.Equal(@"a\", StringExtensions.RightOut(@"a\\"));
            // An empty separator leaves the trailing dashes alone.
            Assert.Equal("a--", StringExtensions.RightOut("a--", ""));
        }

        [Fact]
        public void CutsCountFromOneAndClampTheirLengths()
        {
            // A negative length yields an empty string rather than throwing.
            Assert.Equal("", StringExtensions.Left("abc", -1));
            Assert.Equal("ab", StringExtensions.Left("abc", 2));
            Assert.Equal("", StringExtensions.Right("abc", 0));
            Assert.Equal("bc", StringExtensions.Right("abc", 2));
            // Mid counts from 1, so position 3 is 'c' and "cd" follows. In the next line, a length
            // of 10 is clamped to the four characters that remain.
            Assert.Equal("cd", StringExtensions.Mid("abcdef", 3, 2));
            Assert.Equal("cdef", StringExtensions.Mid("abcdef", 3, 10));
            // A start past the end gives an empty string.
            Assert.Equal("", StringExtensions.Mid("abc", 5, 1));
            // Start 0 acts like 1 and returns the whole string, while start 4 on three characters
            // is past the end.
            Assert.Equal("abc", StringExtensions.Mid("abc", 0));
            Assert.Equal("", StringExtensions.Mid("abc", 4));
            Assert.Equal("", StringExtensions.Mid(null, 1));
        }

        [Fact]
        public void TogglesFlipBetweenTheirTwoValues()
        {
            // Switch maps '*' to '\0' and any other character to '*'.
            Assert.Equal('\0', StringExtensions.Switch('*'));
            Assert.Equal('*', StringExtensions.Switch('a'));
            // SwitchString returns the second value only on an exact match with the first, and
            // returns the first value otherwise, even for an empty input.
            Assert.Equal("N", StringExtensions.SwitchString("Y", "Y", "N"));
            Assert.Equal("Y", StringExtensions.SwitchString("x", "Y", "N"));
            Assert.Equal("Y", StringExtensions.SwitchString("", "Y", "N"));
            string first = "a", second = "b";
            StringExtensions.Swap(ref first, ref second);
            Assert.Equal("ba", first + second);
        }

        [Fact]
        public void DigitsAreAsciiOnlyAndAMinusAnywhereNegates()
        {
            Assert.True(StringExtensions.isAllDigits("0123"));
            // Full-width digits are not ASCII and fail. Empty fails unless the second argument is
            // true.
            Assert.False(StringExtensions.isAllDigits("１２"));
            Assert.False(StringExtensions.isAllDigits(""));
            Assert.True(StringExtensions.isAllDigits("", true));
            Assert.True(StringExtensions.isNotAllDigits(""));
            Assert.True(StringExtensions.isNotAllDigits("12a"));
            Assert.False(StringExtensions.isNotAllDigits("12"));
            // Non-digits are dropped and a minus anywhere negates: "a-1b2" keeps 1 and 2, giving
            // 12, then -12. The full-width digits in "１２3" are dropped, so only 3 remains.
            Assert.Equal(-12, StringExtensions.ToInteger("a-1b2"));
            Assert.Equal(3, StringExtensions.ToInteger("１２3"));
            Assert.Equal(0, StringExtensions.ToInteger(null));
            Assert.Equal(7, StringExtensions.ToValue('7'));
            Assert.Equal(0, StringExtensions.ToValue('a'));
            Assert.Equal(0, StringExtensions.ToValue('中'));
        }

        [Fact]
        public void WidthsAndCounts()
        {
            // FixString pads with spaces or truncates to exactly the width. A null input becomes
            // all spaces.
            Assert.Equal("ab  ", StringExtensions.FixString("ab", 4));
            Assert.Equal("abcd", StringExtensions.FixString("abcdef", 4));
            Assert.Equal("   ", StringExtensions.FixString(null, 3));
            Assert.Equal("", StringExtensions.FixString("ab", 0));
            // Count returns the number of separators, not items: "a,b,c" has two commas.
            Assert.Equal(2, StringExtensions.Count("a,b,c"));
            Assert.Equal(1, StringExtensions.Count("a;b", ';'));
            Assert.Equal(0, StringExtensions.Count(""));
            // By default both '中' and 'é' are counted. Passing false narrows the count to one of
            // them.
            Assert.Equal(2, StringExtensions.countDBCS("A中é"));
            Assert.Equal(1, StringExtensions.countDBCS("A中é", false));
            string ascii = "abc", accented = "é";
            Assert.False(StringExtensions.HaveDBCS(ref ascii));
            Assert.True(StringExtensions.HaveDBCS(ref accented));
        }

        [Fact]
        public void TimeFormatIsHhMmSsUpTo235959()
        {
            foreach (var good in new[] { "23:59:59", "00:00:00" })
            {
                // Each value is copied into a local because isTimeFormat takes its argument by
                // ref.
                var time = good;
                Assert.True(StringExtensions.isTimeFormat(ref time), good);
            }
            // Each case fails for a different reason: hour 24, minute 60, second 60, a one-digit
            // hour, a wrong separator, and non-digits.
            foreach (var bad in new[] { "24:00:00", "12:60:00", "12:00:60", "9:05:00", "12-00-00", "ab:cd:ef" })
            {
                var time = bad;
                Assert.False(StringExtensions.isTimeFormat(ref time), bad);
            }
        }

        [Fact]
        public void FileLengthTellsAMissingFileFromAnEmptyOne()
        {
            // A random folder name under the temp path keeps separate runs from colliding.
            string folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            Directory.CreateDirectory(folder);
            try
            {
                string empty = Path.Combine(folder, "empty"), full = Path.Combine(folder, "full");
                string missing = Path.Combine(folder, "missing"), none = "";
                File.WriteAllText(empty, "");
                File.WriteAllText(full, "abc");
                // An existing empty file gives 0, while a missing file, a directory or an empty
                // path all give -1.
                Assert.Equal(0L, StringExtensions.FileLength(ref empty));
                Assert.Equal(3L, StringExtensions.FileLength(ref full));
                Assert.Equal(-1L, StringExtensions.FileLength(ref missing));
                Assert.Equal(-1L, StringExtensions.FileLength(ref folder));
                Assert.Equal(-1L, StringExtensions.FileLength(ref none));
            }
            finally
            {
                // The recursive delete removes both files even when an assertion has failed.
                Directory.Delete(folder, true);
            }
        }
    }
}
