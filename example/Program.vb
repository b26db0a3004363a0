''' <summary>
''' Prints each command-line argument with the number that ngidl.chkngidl returns for it.
''' </summary>
Module Program

    Sub Main(ByVal args As String())
        For Each hanid As String In args
            Console.WriteLine(hanid & " " & ngidl.chkngidl(hanid))
        Next
    End Sub

End Module
