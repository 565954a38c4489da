Module Program

    ' Shows the choice modally and hands the answer on as the exit code: Yes (6) removes 4.0 and
    ' goes on, OK (1) keeps 4.0 and goes on, No (7) gives up.
    Function Main() As Integer
        Return ShowChoice.ShowDialog()
    End Function

End Module
