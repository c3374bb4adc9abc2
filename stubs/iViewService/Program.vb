' Stand-in for the iView telemetry WCF service: hosts IiViewWCFService over basicHttpBinding on
' 127.0.0.1 and answers from a data file the tester writes (see iViewData.vb).
' Usage: iViewService.exe port datafile   (address http://127.0.0.1:port/iView)
Module Program
    Sub Main(ByVal args As String())
        Dim host = iViewData.Start(CInt(args(0)), IO.Path.GetFullPath(args(1)))
        Console.WriteLine("iViewService (stand-in) luistert op {0}, data uit {1}", host.BaseAddresses(0), iViewData.DataFile)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
