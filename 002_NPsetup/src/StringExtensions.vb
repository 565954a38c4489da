''' <summary>
''' Null-tolerant string and file helpers: a generic swap, adding or removing a prefix or suffix at
''' most once, 1-based Left/Mid/Right, value toggles, digit checks, fixed-width padding, lenient
''' integer parsing, character counting, wide-character detection, HH:MM:SS validation and file
''' length. Most functions map null or empty input to a fixed default instead of throwing. The
''' helpers are independent except isTimeFormat, which relies on isAllDigits.
''' </summary>
Module StringExtensions

    ''' <summary>
    ''' Both arguments are ByRef, so the caller's variables are exchanged; for reference types only
    ''' the references move.
    ''' </summary>
    Public Sub Swap(Of T)(ByRef ThisObj As T, ByRef OtherObj As T)
        Dim Temp As T = ThisObj
        ThisObj = OtherObj : OtherObj = Temp
    End Sub

    ' Ensure sign is ON the left of string
    Public Function LeftIn(ByVal str As String, Optional ByVal sign As String = "\") As String
        If String.IsNullOrEmpty(str) Then Return sign
        If String.IsNullOrEmpty(sign) Then Return str
        ' The length test keeps Substring in range; LeftIn("dir") gives "\dir" while "\dir" is
        ' returned unchanged.
        If str.Length < sign.Length OrElse str.Substring(0, sign.Length) <> sign Then str = sign & str
        Return str
    End Function

    ' to delete sign on the left of string, but only once
    Public Function LeftOut(ByVal str As String, Optional ByVal sign As String = "\") As String
        ' Unlike LeftIn, null or empty input gives "" rather than the sign; "\\a" loses one
        ' backslash and becomes "\a".
        If String.IsNullOrEmpty(str) Then Return ""
        If String.IsNullOrEmpty(sign) Then Return str
        If str.Length >= sign.Length Then
            If str.Substring(0, sign.Length) = sign Then str = str.Substring(sign.Length)
        End If
        Return str
    End Function

    Public Function RightIn(ByVal str As String, Optional ByVal sign As String = "\") As String
        If String.IsNullOrEmpty(str) Then Return sign
        If String.IsNullOrEmpty(sign) Then Return str
        ' Both branches append the same sign; the first covers strings shorter than the sign,
        ' where the Substring test would throw. "C:\dir" becomes "C:\dir\".
        If str.Length < sign.Length Then
            str &= sign
        ElseIf str.Substring(str.Length - sign.Length) <> sign Then
            str &= sign
        End If
        Return str
    End Function

    Public Function RightOut(ByVal str As String, Optional ByVal sign As String = "\") As String
        If String.IsNullOrEmpty(str) Then Return ""
        If String.IsNullOrEmpty(sign) Then Return str
        If str.Length >= sign.Length Then
            ' Only one trailing copy is removed, so "C:\dir\\" becomes "C:\dir\".
            If str.Substring(str.Length - sign.Length) = sign Then str = str.Substring(0, str.Length - sign.Length)
        End If
        Return str
    End Function

    ' VB Left
    Public Function Left(ByVal str As String, ByVal Length As Integer) As String
        If String.IsNullOrEmpty(str) Then Return ""
        ' A negative Length gives "", and a Length past the end returns the whole string.
        If Length < 0 Then Length = 0
        If str.Length > Length Then
            Return str.Substring(0, Length)
        End If
        Return str
    End Function

    ' VB Mid
    Public Function Mid(ByVal str As String, ByVal start As Integer, ByVal Length As Integer) As String
        If String.IsNullOrEmpty(str) Then Return ""
        If start < 1 Then start = 1
        ' Start is 1-based and clamped to 1; a negative or too large Length means the rest of the
        ' string, e.g. Mid("abcdef", 3, 10) sets Length to 4 and returns "cdef".
        If Length < 0 Or Length > str.Length - start + 1 Then Length = str.Length - start + 1
        ' A start beyond the end returns "" here, before Substring sees a zero or negative Length.
        If str.Length < start Then Return ""
        Return str.Substring(start - 1, Length)
    End Function
    Public Function Mid(ByVal str As String, ByVal start As Integer) As String
        If String.IsNullOrEmpty(str) Then Return ""
        If start < 1 Then start = 1
        If str.Length < start Then Return ""
        Return str.Substring(start - 1)
    End Function

    ' VB Right
    Public Function Right(ByVal str As String, ByVal Length As Integer) As String
        If String.IsNullOrEmpty(str) Then Return ""
        ' A negative Length is treated as 0 and gives an empty string, as in Left.
        If Length < 0 Then Length = 0
        If str.Length > Length Then
            ' Takes the last Length characters: Right("abcdef", 2) gives "ef".
            Return str.Substring(str.Length - Length, Length)
        End If
        Return str
    End Function

    ' convert no to yes, yes to no
    Public Function [Switch](ByVal source As Char, Optional ByVal check1 As Char = "*"c, Optional ByVal check2 As Char = Chr(0)) As Char
        If String.IsNullOrEmpty(source) Then Return check1
        ' Returns check2 only when source equals check1, otherwise check1; with the defaults "*"
        ' becomes Chr(0) and anything else becomes "*".
        Return IIf(source = check1, check2, check1)
    End Function
    Public Function [SwitchString](ByVal source As String, ByVal check1 As String, Optional ByVal check2 As String = "") As String
        ' Null or empty source gives check1; SwitchString("Y", "Y", "N") gives "N" and
        ' SwitchString("N", "Y", "N") gives "Y".
        If String.IsNullOrEmpty(source) Then Return check1
        Return IIf(source = check1, check2, check1)
    End Function

    Public Function isAllDigits(ByVal str As String, Optional ByVal NullIsTrue As Boolean = False) As Boolean
        If String.IsNullOrEmpty(str) Then Return NullIsTrue
        ' ASCII encoding replaces any non-ASCII character with "?", which falls outside "0"-"9",
        ' so such characters make the result False.
        Dim c() As Byte = System.Text.Encoding.ASCII.GetBytes(str)
        For i As Integer = 0 To c.Length - 1
            If c(i) < Asc("0") Or c(i) > Asc("9") Then Return False
        Next
        Return True
    End Function
    Public Function isNotAllDigits(ByVal str As String, Optional ByVal NullIsTrue As Boolean = True) As Boolean
        ' Inverse of isAllDigits, except that empty input counts as not all digits by default.
        If String.IsNullOrEmpty(str) Then Return NullIsTrue
        Dim c() As Byte = System.Text.Encoding.ASCII.GetBytes(str)
        For i As Integer = 0 To c.Length - 1
            If c(i) < Asc("0") Or c(i) > Asc("9") Then Return True
        Next
        Return False
    End Function

    Public Function FixString(ByVal Str As String, ByVal Length As Integer) As String
        If Length > 0 Then
            If String.IsNullOrEmpty(Str) Then Return StrDup(Length, " ")
            ' Pads with spaces or truncates to exactly Length: ("ab", 4) gives "ab  " and
            ' ("abcdef", 4) gives "abcd"; null gives Length spaces.
            If Str.Length < Length Then Return Str.PadRight(Length, " ") Else If Str.Length = Length Then Return Str Else Return Str.Substring(0, Length)
        Else
            Return ""
        End If
    End Function

    ' str to integer (only digits and '-' are allowed, Ex: -123)
    Public Function ToInteger(ByVal str As String) As Integer
        If String.IsNullOrEmpty(str) Then Return 0
        Dim c() As Byte = System.Text.Encoding.ASCII.GetBytes(str)
        Dim ret As Integer = 0, neg As Boolean = False
        For i As Integer = 0 To c.Length - 1
            ' Bytes between "/" and ":" are exactly the digits; other characters are skipped, and
            ' a "-" anywhere makes the result negative, so "1-2a3" gives -123.
            If c(i) > Asc("/") And c(i) < Asc(":") Then ret = ret * 10 + c(i) - Asc("0") Else If c(i) = Asc("-") Then neg = True
        Next
        If neg Then Return -ret Else Return ret
    End Function

    ' Tips: 0-9 is right, otherwise return 0
    Public Function ToValue(ByVal ch As Char) As Integer
        If String.IsNullOrEmpty(ch) Then Return 0
        Try
            ' Convert.ToByte throws for character codes above 255, which the Catch turns into 0;
            ' "7" gives 7.
            Dim x As Byte = Convert.ToByte(ch)
            If x > Asc("/") And x < Asc(":") Then Return x - Asc("0") Else Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ' count what you want
    Public Function Count(ByVal str As String, Optional ByVal Check As Char = ",") As Integer
        If String.IsNullOrEmpty(str) Then Return 0
        Dim ret As Integer = 0
        For i As Integer = 0 To str.Length - 1
            ' Counts exact matches of one character; "a,b,,c" gives 3 with the default comma.
            If str.Chars(i) = Check Then ret += 1
        Next
        Return ret
    End Function

    ' count Double Byte Char(DBC)
    Public Function countDBCS(ByVal str As String, Optional ByVal CountHighBit As Boolean = True) As Integer
        If String.IsNullOrEmpty(str) Then Return 0
        ' UTF-32 gives four little-endian bytes per code point, so nonzero byte 1 or 2 means a
        ' code point of 256 or more; a surrogate pair counts once.
        Dim ret As Integer = 0, b() As Byte = System.Text.Encoding.UTF32.GetBytes(str)
        For i As Integer = 0 To b.Length - 1 Step 4
            If b(i + 2) > 0 Or b(i + 1) > 0 Then
                ret += 1
            ElseIf CountHighBit Then
                ' With CountHighBit, codes 128-255 also count, so "aé中" gives 2, or 1 when it is
                ' False.
                If b(i) > 127 Then ret += 1
            End If
        Next
        Return ret
    End Function

    ' if there were DBCSs in the string, return true
    Public Function HaveDBCS(ByRef str As String) As Boolean
        If String.IsNullOrEmpty(str) Then Return False
        Dim bytearray() As Byte = System.Text.Encoding.UTF8.GetBytes(str)
        ' UTF-8 uses one byte per character only for codes below 128, so any non-ASCII character
        ' makes the lengths differ: "é" is 1 character but 2 bytes.
        If bytearray.Length = str.Length Then Return False Else Return True
    End Function

    ' Tip: it's a workaround to avoid "999:99:99" to become "23:04:35" (99 min and 99 sec!!)
    Public Function isTimeFormat(ByRef str As String) As Boolean
        If String.IsNullOrEmpty(str) Then Return False
        ' Requires exactly eight characters with colons at indexes 2 and 5.
        If str.Length <> 8 OrElse str.Chars(2) <> ":" OrElse str.Chars(5) <> ":" Then Return False
        Dim hh As String = str.Substring(0, 2), mm As String = str.Substring(3, 2), ss As String = str.Substring(6, 2)
        ' Two-digit strings compare digit by digit, so hours must be 00-23 and minutes and seconds
        ' 00-59: "23:59:59" passes, "24:00:00" fails.
        If isAllDigits(hh) AndAlso hh < "24" AndAlso isAllDigits(mm) AndAlso mm < "60" AndAlso isAllDigits(ss) AndAlso ss < "60" Then Return True
        Return False
    End Function

    ' get file length(-1 on error)
    Public Function FileLength(ByRef FilePath As String) As Long
        If String.IsNullOrEmpty(FilePath) Then Return -1
        ' File.Exists is False for a directory, so a directory path, a missing file or any
        ' FileInfo exception all give -1.
        If IO.File.Exists(FilePath) Then
            Dim fn As IO.FileInfo
            Try
                fn = New IO.FileInfo(FilePath)
                Return fn.Length
            Catch ex As Exception
                Return -1
            End Try
        Else
            Return -1
        End If
    End Function

End Module
