Imports System.IO

''' <summary>Buy Now and Visit Website, with the browser stand-in of stubs/ first on PATH, as the README starts the program.</summary>
Public Class WebLinkTests
    Inherits ProgramTest

    <Theory>
    <InlineData(False, "http://www.shop-vendor.example/buyitnow.php")>
    <InlineData(True, "http://www.pelrerex.com/buyitnow.php")>
    Public Sub BuyNowAndVisitWebsiteHandTheirAddressToTheBrowser(ByVal website As Boolean, ByVal address As String)
        ' A new empty temp file receives whatever the stub browser, found through BROWSER_LOG,
        ' writes.
        Dim log = Path.GetTempFileName()
        Dim searched = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("BROWSER_LOG", log)
        ' The stubs folder is placed first on PATH, joined with ":", so it is found before any
        ' other browser.
        Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs")) & ":" & searched)
        Try
            Run(Sub()
                    If website Then
                        ContinueToMain()
                        Toolbar("btnWebsite")
                    Else
                        Part(Of Button)(Strt.ofrmRegister, "cmdBuyNow").PerformClick()
                    End If
                    ' The browser runs as its own process, so the test polls until the log has
                    ' content.
                    WaitFor(Function() File.ReadAllText(log) <> "")
                End Sub)
            ' Exactly one line, the address, is expected.
            Assert.Equal({address}, File.ReadAllLines(log))
        Finally
            ' PATH is restored in Finally even when an assertion fails.
            Environment.SetEnvironmentVariable("PATH", searched)
            File.Delete(log)
        End Try
    End Sub
End Class
