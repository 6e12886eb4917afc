Imports System.CodeDom.Compiler
Imports System.IO
Imports NUnit.Framework

<TestFixture>
Public Class AppRunTests

    ''' <summary>
    ''' AppRun.exe, started in a folder that holds an update (*.new) and an mlp.exe, applies the
    ''' update and starts mlp.exe with the portfolio path it was given, quoted.
    ''' </summary>
    <Test>
    Public Sub AppliesUpdatesAndStartsMlpWithThePortfolioPath()
        Dim svDir As String = Path.Combine(Path.GetTempPath(), "apprun_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(svDir)
        Dim svBin As String = Path.GetDirectoryName(GetType(AppRun.frmMain).Assembly.Location)
        For Each svFile As String In Directory.GetFiles(svBin, "System.*.dll")
            File.Copy(svFile, Path.Combine(svDir, Path.GetFileName(svFile)))
        Next
        File.Copy(Path.Combine(svBin, "AppRun.exe"), Path.Combine(svDir, "AppRun.exe"))
        File.WriteAllText(Path.Combine(svDir, "BelreRo.dll"), "old")
        File.WriteAllText(Path.Combine(svDir, "BelreRo.dll.new"), "new")
        Dim svRecord As String = Path.Combine(svDir, "args.txt")
        ' A stand-in mlp.exe that records the arguments it was started with.
        Dim cp As New CompilerParameters With {.GenerateExecutable = True, .OutputAssembly = Path.Combine(svDir, "mlp.exe")}
        Dim cr As CompilerResults = CodeDomProvider.CreateProvider("CSharp").CompileAssemblyFromSource(cp,
            "class P { static void Main(string[] a) { System.IO.File.WriteAllText(@""" & svRecord & """, string.Join(""|"", a)); } }")
        Assert.That(cr.Errors.HasErrors, Iz.False)

        Dim svPortfolio As String = Path.Combine(svDir, "My Loans.mlp")
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(svDir, "AppRun.exe") & """ """ & svPortfolio & """") With {.UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Assert.That(p.WaitForExit(60000), Iz.True)
        End Using
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do While Not File.Exists(svRecord) AndAlso sw.ElapsedMilliseconds < 30000
            Threading.Thread.Sleep(200)
        Loop

        Assert.That(File.ReadAllText(Path.Combine(svDir, "BelreRo.dll")), Iz.EqualTo("new"))
        Assert.That(File.Exists(Path.Combine(svDir, "BelreRo.dll.new")), Iz.False)
        Assert.That(File.ReadAllText(svRecord), Iz.EqualTo(svPortfolio))
    End Sub

    ''' <summary>
    ''' AppRun.exe in a folder without mlp.exe gives up after its tries and ends, instead of
    ''' keeping its window and trying forever.
    ''' </summary>
    <Test>
    Public Sub EndsWhenMlpCannotBeStarted()
        Dim svDir As String = TestSupport.NewFolder()
        Dim svBin As String = Path.GetDirectoryName(GetType(AppRun.frmMain).Assembly.Location)
        For Each svFile As String In Directory.GetFiles(svBin, "System.*.dll").Concat({Path.Combine(svBin, "AppRun.exe")})
            File.Copy(svFile, Path.Combine(svDir, Path.GetFileName(svFile)))
        Next
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(svDir, "AppRun.exe") & """") With {.UseShellExecute = False}
        Using p As Process = Process.Start(psi)
            Dim bEnded As Boolean = p.WaitForExit(30000)
            If Not bEnded Then p.Kill()
            Assert.That(bEnded, Iz.True)
            Assert.That(p.ExitCode, Iz.EqualTo(0))
        End Using
    End Sub
End Class
