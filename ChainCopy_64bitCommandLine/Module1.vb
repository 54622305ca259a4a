''' <summary>
''' ChainCopy2's helper for a 64-bit end command on a 64-bit system: ChainCopy_64bitCommandLine.exe
''' "program" "arguments" runs the program, as a 64-bit process, with the arguments and waits for it
''' to end.
''' </summary>
Module Module1
    Sub Main(ByVal Args() As String)
        Dim Arguments As String = Nothing

        If Args.Length > 1 Then Arguments = Args(1)
        Using prc As Process = Process.Start(Args(0), Arguments)
            prc.WaitForExit()
        End Using
    End Sub
End Module
