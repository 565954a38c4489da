' Provides null-tolerant string helpers for separators, substrings, digit tests, wide-character
' counts and time validation, plus a file-size lookup. Every helper is an independent module
' function; only isTimeFormat calls another one, isAllDigits. Most of them treat Nothing and ""
' the same way and return a neutral value ("", 0, False or -1) instead of throwing.
Imports System.IO

Module StringExtensions
    ''' <summary>
    ''' 交換二個變數值
    ''' </summary>
    ''' <typeparam name="T">要交換的型別</typeparam>
    ''' <param name="ThisObj">欲交換的變數</param>
    ''' <param name="OtherObj">欲交換的變數</param>
    Public Sub Swap(Of T)(ByRef ThisObj As T, ByRef OtherObj As T)
        ' Both arguments are ByRef, so the caller's own variables are exchanged; the temporary
        ' holds the first value while it is overwritten.
        Dim Temp As T = ThisObj
        ThisObj = OtherObj
        OtherObj = Temp
    End Sub
    ''' <summary>
    ''' 字串左邊若沒有輸入的分隔符號，就自動補上，若輸入值為null則傳回sign物件
    ''' </summary>
    ''' <param name="str">字串</param>
    ''' <param name="sign">分隔符號</param>
    Public Function LeftIn(str As String, Optional sign As String = "\") As String
        ' An empty input yields the separator alone, so LeftIn("") gives "\", while an empty
        ' separator leaves the input unchanged.
        If String.IsNullOrEmpty(str) Then
            Return sign
        ElseIf String.IsNullOrEmpty(sign) Then
            Return str
        End If
        Dim l As Integer = sign.Length
        ' At most one separator is added: LeftIn("temp") gives "\temp", and LeftIn("\temp") comes
        ' back as it was.
        If str.Length < l OrElse str.Substring(0, l) <> sign Then str = sign & str
        Return str
    End Function
    ''' <summary>
    ''' 去除字串左邊輸入的分隔符號，若輸入值為null則傳回空字串
    ''' </summary>
    ''' <param name="str">字串</param>
    ''' <param name="sign">分隔符號</param>
    Public Function LeftOut(str As String, Optional sign As String = "\") As String
        If String.IsNullOrEmpty(str) Then
            Return ""
        ElseIf String.IsNullOrEmpty(sign) Then
            Return str
        End If
        Dim l As Integer = sign.Length
        If str.Length >= l Then
            ' Only one leading separator is removed: "\\a" becomes "\a", not "a".
            If str.Substring(0, l) = sign Then str = str.Substring(l)
        End If
        Return str
    End Function
    ''' <summary>
    ''' 字串右邊若沒有輸入的分隔符號，就自動補上，若輸入值為null則傳回sign物件
    ''' </summary>
    ''' <param name="str">字串</param>
    ''' <param name="sign">分隔符號</param>
    Public Function RightIn(str As String, Optional sign As String = "\") As String
        If String.IsNullOrEmpty(str) Then
            Return sign
        ElseIf String.IsNullOrEmpty(sign) Then
            Return str
        End If
        Dim l As Integer = sign.Length
        ' A string shorter than the separator cannot end with it, so the separator is appended
        ' without comparing.
        If str.Length < l Then
            str &= sign
        Else
            If str.Substring(str.Length - l) <> sign Then str &= sign
        End If
        Return str
    End Function
    ''' <summary>
    ''' 去除字串右邊輸入的分隔符號，若輸入值為null則傳回空字串
    ''' </summary>
    ''' <param name="str">字串</param>
    ''' <param name="sign">分隔符號</param>
    Public Function RightOut(str As String, Optional sign As String = "\") As String
        If String.IsNullOrEmpty(str) Then
            Return ""
        ElseIf String.IsNullOrEmpty(sign) Then
            Return str
        End If
        Dim l As Integer = sign.Length
        If str.Length >= l Then
            ' As with LeftOut, a single trailing separator is stripped: "a\\" becomes "a\".
            If str.Substring(str.Length - l) = sign Then str = str.Substring(0, str.Length - l)
        End If
        Return str
    End Function
    ''' <summary>
    ''' 取出字串左邊的長度
    ''' </summary>
    ''' <param name="str">字串</param>
    ''' <param name="Length">長度</param>
    Public Function Left(str As String, Length As Integer) As String
        If String.IsNullOrEmpty(str) Then
            Return ""
        End If
        ' A negative length is clamped to 0, so the result is "" instead of an exception from
        ' Substring.
        If Length < 0 Then Length = 0
        If str.Length > Length Then
            Return str.Substring(0, Length)
        End If
        Return str
    End Function
    ''' <summary>
    ''' 取出字串從開始起到長度
    ''' </summary>
    ''' <param name="str">字串</param>
    ''' <param name="start">開始位置(從1開始)</param>
    ''' <param name="Length">長度</param>
    Public Function Mid(str As String, start As Integer, Length As Integer) As String
        If String.IsNullOrEmpty(str) Then
            Return ""
        End If
        If start < 1 Then start = 1
        ' The length is capped at the characters left after the 1-based start: Mid("abcdef", 3,
        ' 10) has 6-3+1 = 4 left and returns "cdef". A negative length also means "to the end".
        If Length < 0 Or Length > str.Length - start + 1 Then
            Length = str.Length - start + 1
        End If
        ' This test must come before Substring, because a start past the end makes the computed
        ' length negative; returning "" here avoids that.
        If str.Length < start Then Return ""
        Return str.Substring(start - 1, Length)
    End Function
    ''' <summary>
    ''' 從開始取出字串到結尾
    ''' </summary>
    ''' <param name="str">字串</param>
    ''' <param name="start">開始位置(從1開始)</param>
    Public Function Mid(str As String, start As Integer) As String
        If String.IsNullOrEmpty(str) Then
            Return ""
        End If
        If start < 1 Then start = 1
        ' Start positions are 1-based and clamped to 1, so Mid("abc", 0) returns "abc" and
        ' Mid("abc", 4) returns "".
        If str.Length < start Then Return ""
        Return str.Substring(start - 1)
    End Function
    ''' <summary>
    ''' 取出字串右邊的
    ''' </summary>
    ''' <param name="str">字串</param>
    ''' <param name="Length">長度</param>
    Public Function Right(str As String, Length As Integer) As String
        If String.IsNullOrEmpty(str) Then
            Return ""
        End If
        If Length < 0 Then Length = 0
        If str.Length > Length Then
            ' The start index is the string length minus the count: Right("abcdef", 2) starts at 4
            ' and returns "ef".
            Return str.Substring(str.Length - Length, Length)
        End If
        Return str
    End Function
    ''' <summary>
    ''' 判斷是check1的話就轉換為check2，若不是則導回check1
    ''' </summary>
    ''' <param name="source">欲判斷的值</param>
    ''' <param name="check1">檢查值</param>
    ''' <param name="check2">成立轉換值</param>
    Public Function [Switch](source As Char, Optional check1 As Char = "*"c, Optional check2 As Char = vbNullChar) As Char
        If String.IsNullOrEmpty(source) Then
            Return check1
        End If
        ' This toggles between two values: with the defaults, "*" becomes the null character and
        ' any other character becomes "*", so calling it again flips back. IIf evaluates both
        ' branches and returns Object, which is converted to Char on return.
        Return IIf(source = check1, check2, check1)
    End Function
    ''' <summary>
    ''' 判斷是check1的話就轉換為check2，若不是則導回check1
    ''' </summary>
    Public Function [SwitchString](source As String, check1 As String, Optional check2 As String = "") As String
        If String.IsNullOrEmpty(source) Then
            Return check1
        End If
        ' This is the string form of the same toggle: source equal to check1 gives check2, and
        ' anything else, including Nothing or "", gives check1.
        Return IIf(source = check1, check2, check1)
    End Function
    ''' <summary>
    ''' 是否是全部是數字(0-9)
    ''' </summary>
    ''' <param name="str">欲判斷的字串</param>
    ''' <param name="NullIsTrue">NULL值是否要判斷為true</param>
    Public Function isAllDigits(str As String, Optional NullIsTrue As Boolean = False) As Boolean
        If String.IsNullOrEmpty(str) Then
            Return NullIsTrue
        End If
        ' ASCII encoding turns every non-ASCII character into "?" (63), so full-width digits and
        ' other Unicode digits fail the 48–57 ("0"–"9") byte test.
        Dim buf() As Byte = System.Text.Encoding.ASCII.GetBytes(str)
        For i As Integer = 0 To buf.Length - 1
            If buf(i) < 48 Or buf(i) > 57 Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' 是否不是全部是數字(0-9)
    ''' </summary>
    ''' <param name="str">欲判斷的字串</param>
    ''' <param name="NullIsTrue">NULL值是否要判斷為true</param>
    Public Function isNotAllDigits(str As String, Optional NullIsTrue As Boolean = True) As Boolean
        If String.IsNullOrEmpty(str) Then
            Return NullIsTrue
        End If
        ' This is the exact negation of isAllDigits for non-empty input; only the default for
        ' Nothing or "" differs, which is True here.
        Dim buf() As Byte = System.Text.Encoding.ASCII.GetBytes(str)
        For i As Integer = 0 To buf.Length - 1
            If buf(i) < 48 Or buf(i) > 57 Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' 字串長度不足的話，以空白補足
    ''' </summary>
    ''' <param name="Str">字串</param>
    ''' <param name="Length">長度</param>
    Public Function FixString(Str As String, Length As Integer) As String
        ' The result is always exactly Length characters: FixString("ab", 4) gives "ab  ",
        ' FixString("abcdef", 4) gives "abcd", and a length of zero or less gives "".
        If Length > 0 Then
            If String.IsNullOrEmpty(Str) Then
                Return StrDup(Length, " ")
            ElseIf Str.Length < Length Then
                Return Str.PadRight(Length, " "c)
            ElseIf Str.Length = Length Then
                Return Str
            Else
                Return Str.Substring(0, Length)
            End If
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' 將字串內的數字轉成數值傳回
    ''' </summary>
    ''' <param name="str">字串</param>
    Public Function ToInteger(str As String) As Integer
        If String.IsNullOrEmpty(str) Then
            Return 0
        End If
        Dim buf() As Byte = System.Text.Encoding.ASCII.GetBytes(str)
        Dim number As Integer = 0
        Dim isnegative As Boolean = False
        ' Every digit anywhere in the string is concatenated and all other characters are skipped,
        ' while any "-" anywhere makes the result negative. For example, "a1-2b3" gives -123. A
        ' value above Integer.MaxValue overflows the Integer arithmetic in the loop.
        For i As Integer = 0 To buf.Length - 1
            If buf(i) > 47 And buf(i) < 58 Then
                number = number * 10 + buf(i) - Asc("0")
            ElseIf buf(i) = Asc("-") Then
                isnegative = True
            End If
        Next
        If isnegative Then Return -number
        Return number
    End Function
    ''' <summary>
    ''' 將字元轉成值
    ''' </summary>
    ''' <param name="ch">字元</param>
    Public Function ToValue(ch As Char) As Integer
        If String.IsNullOrEmpty(ch) Then
            Return 0
        End If
        Try
            ' Convert.ToByte throws OverflowException for characters above 255; the Catch turns
            ' that into 0, like any other non-digit.
            Dim s As Byte = Convert.ToByte(ch)
            If s > 47 And s < 58 Then
                ' Subtracting &H30 maps "0"–"9" (48–57) to 0–9, so "7" (55) gives 7.
                Return s - &H30 '0~9的ASCII值
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' 計算出現字元的個數
    ''' </summary>
    ''' <param name="str">字串</param>
    ''' <param name="Check">欲尋找字元</param>
    Public Function Count(str As String, Optional Check As Char = ","c) As Integer
        If String.IsNullOrEmpty(str) Then
            Return 0
        End If
        Dim num As Integer = 0
        For i As Integer = 0 To str.Length - 1
            ' This is a plain per-character comparison, so overlapping counts are not possible and
            ' a missing character gives 0.
            If str(i) = Check Then num += 1
        Next
        Return num
    End Function
    ''' <summary>
    ''' 計算字串內全形文字個數
    ''' </summary>
    Public Function countDBCS(str As String, Optional CountHighBit As Boolean = True) As Integer
        If String.IsNullOrEmpty(str) Then Return 0
        Dim num As Integer = 0
        ' UTF-32 (little-endian) gives four bytes per code point, low byte first, so the loop
        ' steps by 4 and looks at each character once.
        Dim buf() As Byte = System.Text.Encoding.UTF32.GetBytes(str)
        For i As Integer = 0 To buf.Length - 1 Step 4
            ' A nonzero second or third byte means the code point is 256 or above. With
            ' CountHighBit, characters from 128 to 255 also count. For "aé中", "中" (U+4E2D) always
            ' counts, "é" (0xE9) counts only when CountHighBit is True, and "a" never counts.
            If buf(i + 2) > 0 Or buf(i + 1) > 0 Then
                num += 1
            ElseIf CountHighBit Then
                If buf(i) > 127 Then num += 1
            End If
        Next
        Return num
    End Function
    ''' <summary>
    ''' 傳回字串中是否存在全形文字
    ''' </summary>
    ''' <param name="str">字串</param>
    Public Function HaveDBCS(ByRef str As String) As Boolean
        If String.IsNullOrEmpty(str) Then Return False
        ' Every non-ASCII character needs at least two UTF-8 bytes, so the byte count differs from
        ' the character count exactly when one is present. The ByRef string is only read.
        Return Not (System.Text.Encoding.UTF8.GetBytes(str).Length = str.Length)
    End Function
    ''' <summary>
    ''' 判斷是否為時間格式
    ''' </summary>
    ''' <param name="str">欲判斷的字串</param>
    Public Function isTimeFormat(ByRef str As String) As Boolean
        If String.IsNullOrEmpty(str) Then Return False
        ' Only the fixed form HH:MM:SS with colons at index 2 and 5 is accepted, so "9:05:00" (7
        ' characters) fails.
        If str.Length = 8 AndAlso (str(2) = ":" And str(5) = ":") Then
            '13:58:12
            Dim h As String = str.Substring(0, 2)
            Dim m As String = str.Substring(3, 2)
            Dim s As String = str.Substring(6, 2)
            ' All three parts are exactly two digits, so the string comparison orders them like
            ' numbers: "23" < "24" passes, while "24", "60" and above fail.
            If isAllDigits(h) AndAlso h < "24" AndAlso isAllDigits(m) AndAlso m < "60" AndAlso isAllDigits(s) AndAlso s < "60" Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' 取檔案長度
    ''' </summary>
    ''' <param name="FilePath">檔案路徑</param>
    Public Function FileLength(ByRef FilePath As String) As Long
        If String.IsNullOrEmpty(FilePath) Then
            Return -1
        End If
        ' The result is -1 for an empty path, a missing file, or any exception from FileInfo, so
        ' callers cannot tell these cases apart from the return value.
        If IO.File.Exists(FilePath) Then
            Try
                Dim fileInf As New FileInfo(FilePath)
                Return fileInf.Length
            Catch ex As Exception
            End Try
        End If
        Return -1
    End Function
End Module
