' The program packed into Setup.exe by the tests: records its arguments and ends with code 7.
Module Program
    Function Main(args As String()) As Integer
        System.IO.File.WriteAllText("child-args.txt", String.Join("|", args))
        Return 7
    End Function
End Module
