' Stand-in for iisreset.exe, the IIS tool (IIS is a host program that is not rebuilt here). It
' prints the progress lines of a restart and exits; no server is stopped or started.
Module iisreset
    Sub Main()
        Console.WriteLine("Attempting stop...")
        Threading.Thread.Sleep(500)
        Console.WriteLine("Internet services successfully stopped")
        Console.WriteLine("Attempting start...")
        Threading.Thread.Sleep(500)
        Console.WriteLine("Internet services successfully restarted")
    End Sub
End Module
