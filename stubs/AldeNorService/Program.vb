' Stand-in for the AldeNor ("SmartWare") data web service: starts the SOAP host on 127.0.0.1.
' Usage: AldeNorService.exe [port (49700)] [data folder (./AldeNorData)]
Module Program
    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 49700)
        Dim folder As String = Path.GetFullPath(If(args.Length > 1, args(1), "AldeNorData"))
        Dim host As New SoapHost(port, folder)
        host.Start()
        Console.WriteLine("AldeNorService (stand-in) luistert op http://127.0.0.1:{0}/SmartWare.asmx, data in {1}", port, folder)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
