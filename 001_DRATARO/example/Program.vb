' Prints a few of DRATARO's StringExtensions results for each argument.
Module Program

    Sub Main(args As String())
        For Each arg As String In args
            Console.WriteLine("{0}: RightIn={1} ToInteger={2} isTimeFormat={3} countDBCS={4}",
                              arg, StringExtensions.RightIn(arg), StringExtensions.ToInteger(arg),
                              StringExtensions.isTimeFormat(arg), StringExtensions.countDBCS(arg))
        Next
    End Sub

End Module
