' Compiled into DRATARO.Tests and NPsetup.Tests alike: StringExtensions is each part's own module.
Public Class StringExtensionsTests

    ''' <summary>
    ''' Pins the separator helpers: the In forms add the separator, "\" by default, only when it is
    ''' missing, and the Out forms drop a single copy, so "\\a" keeps "\a". Nothing is handled as an
    ''' empty string.
    ''' </summary>
    <Fact>
    Public Sub SeparatorsAddOrRemoveOneCopyOnly()
        Assert.Equal("\", StringExtensions.LeftIn(""))
        Assert.Equal("\a", StringExtensions.LeftIn("a"))
        Assert.Equal("\\a", StringExtensions.LeftIn("\\a"))
        Assert.Equal("", StringExtensions.LeftOut(Nothing))
        Assert.Equal("\a", StringExtensions.LeftOut("\\a"))
        Assert.Equal("/", StringExtensions.RightIn(Nothing, "/"))
        Assert.Equal("C:\Temp\", StringExtensions.RightIn("C:\Temp"))
        Assert.Equal("C:\Temp\", StringExtensions.RightIn("C:\Temp\"))
        Assert.Equal("a\", StringExtensions.RightOut("a\\"))
        ' With an empty separator nothing matches, so "a--" comes back unchanged.
        Assert.Equal("a--", StringExtensions.RightOut("a--", ""))
    End Sub

    ''' <summary>
    ''' Positions count from 1, and lengths past the end or below zero are clamped instead of
    ''' failing: Mid("abcdef", 3, 10) gives "cdef", the four characters left from position 3.
    ''' </summary>
    <Fact>
    Public Sub CutsCountFromOneAndClampTheirLengths()
        Assert.Equal("", StringExtensions.Left("abc", -1))
        Assert.Equal("ab", StringExtensions.Left("abc", 2))
        Assert.Equal("", StringExtensions.Right("abc", 0))
        Assert.Equal("bc", StringExtensions.Right("abc", 2))
        Assert.Equal("cd", StringExtensions.Mid("abcdef", 3, 2))
        Assert.Equal("cdef", StringExtensions.Mid("abcdef", 3, 10))
        Assert.Equal("", StringExtensions.Mid("abc", 5, 1))
        ' A start of 0 acts like 1, and a start past the end, 4 for "abc", gives an empty string.
        Assert.Equal("abc", StringExtensions.Mid("abc", 0))
        Assert.Equal("", StringExtensions.Mid("abc", 4))
        Assert.Equal("", StringExtensions.Mid(Nothing, 1))
    End Sub

    ''' <summary>
    ''' Switch turns "*" into Chr(0) and any other character into "*".
    ''' </summary>
    <Fact>
    Public Sub TogglesFlipBetweenTheirTwoValues()
        Assert.Equal(Chr(0), StringExtensions.Switch("*"c))
        Assert.Equal("*"c, StringExtensions.Switch("a"c))
        ' SwitchString gives the second value only when the input equals the first; anything else,
        ' even "", gives the first.
        Assert.Equal("N", StringExtensions.SwitchString("Y", "Y", "N"))
        Assert.Equal("Y", StringExtensions.SwitchString("x", "Y", "N"))
        Assert.Equal("Y", StringExtensions.SwitchString("", "Y", "N"))
        Dim first As String = "a", second As String = "b"
        ' Swap takes both arguments ByRef, so the two variables trade contents.
        StringExtensions.Swap(first, second)
        Assert.Equal("ba", first & second)
    End Sub

    ''' <summary>
    ''' Only ASCII 0 to 9 count as digits, so fullwidth "１２" fails, and "" fails unless the second
    ''' argument is True.
    ''' </summary>
    <Fact>
    Public Sub DigitsAreAsciiOnlyAndAMinusAnywhereNegates()
        Assert.True(StringExtensions.isAllDigits("0123"))
        Assert.False(StringExtensions.isAllDigits("１２"))
        Assert.False(StringExtensions.isAllDigits(""))
        Assert.True(StringExtensions.isAllDigits("", True))
        Assert.True(StringExtensions.isNotAllDigits(""))
        Assert.True(StringExtensions.isNotAllDigits("12a"))
        Assert.False(StringExtensions.isNotAllDigits("12"))
        ' ToInteger keeps the ASCII digits in order and negates on a minus anywhere: "a-1b2" gives
        ' -12, and "１２3" keeps only 3.
        Assert.Equal(-12, StringExtensions.ToInteger("a-1b2"))
        Assert.Equal(3, StringExtensions.ToInteger("１２3"))
        Assert.Equal(0, StringExtensions.ToInteger(Nothing))
        Assert.Equal(7, StringExtensions.ToValue("7"c))
        Assert.Equal(0, StringExtensions.ToValue("a"c))
        Assert.Equal(0, StringExtensions.ToValue("中"c))
    End Sub

    <Fact>
    Public Sub WidthsAndCounts()
        ' FixString pads with spaces or truncates to exactly the width, so Nothing becomes all
        ' spaces.
        Assert.Equal("ab  ", StringExtensions.FixString("ab", 4))
        Assert.Equal("abcd", StringExtensions.FixString("abcdef", 4))
        Assert.Equal("   ", StringExtensions.FixString(Nothing, 3))
        Assert.Equal("", StringExtensions.FixString("ab", 0))
        ' Count returns how many separators occur, comma by default: "a,b,c" holds two.
        Assert.Equal(2, StringExtensions.Count("a,b,c"))
        Assert.Equal(1, StringExtensions.Count("a;b", ";"c))
        Assert.Equal(0, StringExtensions.Count(""))
        ' Both "中" and "é" count here; passing False narrows the count to one of them.
        Assert.Equal(2, StringExtensions.countDBCS("A中é"))
        Assert.Equal(1, StringExtensions.countDBCS("A中é", False))
        Assert.False(StringExtensions.HaveDBCS("abc"))
        Assert.True(StringExtensions.HaveDBCS("é"))
    End Sub

    <Fact>
    Public Sub TimeFormatIsHhMmSsUpTo235959()
        Assert.True(StringExtensions.isTimeFormat("23:59:59"))
        Assert.True(StringExtensions.isTimeFormat("00:00:00"))
        Assert.False(StringExtensions.isTimeFormat("24:00:00"))
        Assert.False(StringExtensions.isTimeFormat("12:60:00"))
        Assert.False(StringExtensions.isTimeFormat("12:00:60"))
        Assert.False(StringExtensions.isTimeFormat("9:05:00"))
        Assert.False(StringExtensions.isTimeFormat("12-00-00"))
        Assert.False(StringExtensions.isTimeFormat("ab:cd:ef"))
    End Sub

    ''' <summary>
    ''' -1 marks a missing file, a folder or an empty path, so these stay apart from a real
    ''' zero-length file.
    ''' </summary>
    <Fact>
    Public Sub FileLengthTellsAMissingFileFromAnEmptyOne()
        ' A random folder under the temp path keeps runs apart, and the Finally block deletes it
        ' even when an assertion fails.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Try
            Dim empty As String = IO.Path.Combine(folder, "empty"), full As String = IO.Path.Combine(folder, "full")
            IO.File.WriteAllText(empty, "")
            IO.File.WriteAllText(full, "abc")
            Assert.Equal(0L, StringExtensions.FileLength(empty))
            Assert.Equal(3L, StringExtensions.FileLength(full))
            Assert.Equal(-1L, StringExtensions.FileLength(IO.Path.Combine(folder, "missing")))
            Assert.Equal(-1L, StringExtensions.FileLength(folder))
            Assert.Equal(-1L, StringExtensions.FileLength(""))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
