' Stand-in for the program's update server, on this machine only. Started with the path of a release exe
' (and a port, 8741 by default), it answers /latest with that file's version and MD5, /stats with 200
' (each hit printed), /donated with the donation check (not donated) and /donate with a plain page.
Public Module UpdateServer
    ''' <summary>
    ''' The donation check's answer: unpaid, unless a test's own call sets it.
    ''' </summary>
    Public Donated As Boolean = False

    Sub Main(ByVal Args() As String)
        Dim Port As Integer = If(Args.Length > 1, CInt(Args(1)), 8741)
        Start(Args(0), Port)
        Console.WriteLine("Update server stand-in on http://localhost:" & Port & "/ for " & Args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Function Start(ByVal ExePath As String, ByVal Port As Integer) As Net.HttpListener
        Dim Latest As String = Reflection.AssemblyName.GetAssemblyName(ExePath).Version.ToString & vbLf &
            BitConverter.ToString(Security.Cryptography.MD5.Create.ComputeHash(IO.File.ReadAllBytes(ExePath))).Replace("-", "")
        Dim Listener As New Net.HttpListener
        Listener.Prefixes.Add("http://localhost:" & Port & "/")
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Listener.Start()
        Threading.Tasks.Task.Run(
            Sub()
                Do
                    Dim Context As Net.HttpListenerContext = Listener.GetContext
                    Dim Answer As String = ""
                    Console.WriteLine(Now.ToString("HH:mm:ss") & " " & Context.Request.RawUrl)
                    Select Case Context.Request.Url.AbsolutePath
                        Case "/latest"
                            Answer = Latest
                        Case "/donated"
                            Answer = If(Donated, "Y", "N")
                        Case "/donate"
                            Answer = "<html><body><h1>Donate</h1><p>Thank you for supporting the program.</p></body></html>"
                        Case "/stats"
                        Case Else
                            Context.Response.StatusCode = 404
                    End Select
                    Dim Bytes() As Byte = Text.Encoding.UTF8.GetBytes(Answer)
                    Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                    Context.Response.Close()
                Loop
            End Sub)
        Return Listener
    End Function
End Module
