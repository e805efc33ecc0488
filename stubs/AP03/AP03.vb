' Stand-in for AP03.EXE, the system's main program, which is not rebuilt here. APClient starts it
' from the share's AP7 folder; it only appends the arguments it was started with to AP03.log in
' the folder it was started in.
Module AP03
    Sub Main(ByVal args() As String)
        System.IO.File.AppendAllText("AP03.log", Join(args, " ") & vbCrLf)
    End Sub
End Module
