''' <summary>
''' Automation client: creates airConnectCom.remote_class12 as a COM client would and makes the
''' calls named on the command line, one argument per call, method and arguments separated by
''' commas, e.g.
'''   airConnectExample.exe com_check,LAN,8080,127.0.0.1 get_ver,0,0,0 status,
''' ("sleep,ms" waits between calls). For each call it prints the return value and the arguments
''' after the call, which show the ByRef outputs.
''' </summary>
Module Example
    Sub Main(ByVal args() As String)
        Dim engine As New airConnectCom.remote_class12()
        For Each arg As String In args
            Dim parts() As String = arg.Split(","c)
            Dim values(parts.Length - 2) As Object
            Array.Copy(parts, 1, values, 0, values.Length)
            If parts(0) = "sleep" Then
                Threading.Thread.Sleep(CInt(parts(1)))
                Continue For
            End If
            ' CallByName drops ByRef results; LateCall with CopyBack writes them into values.
            Dim copyBack(values.Length - 1) As Boolean
            For i As Integer = 0 To copyBack.Length - 1
                copyBack(i) = True
            Next
            Dim result As Object = CompilerServices.NewLateBinding.LateCall(engine, Nothing, parts(0), values, Nothing, Nothing, copyBack, False)
            Console.WriteLine(parts(0) & " = " & CStr(result) & "  (" & String.Join(", ", values) & ")")
        Next
        engine.Dispose()
    End Sub
End Module
