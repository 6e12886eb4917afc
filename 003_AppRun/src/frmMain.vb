' Acts as a launcher: once its form is shown, it renames each ".new" file in the startup folder
' over the file of the same name without that suffix, then starts mlp.exe from that folder,
' passing on the first command-line argument. All the work runs in frmMain_Load inside a retry
' loop. If renaming or starting throws, it waits a second, kills a running "mlp" process and tries
' again, stopping after the fifth failure. Either way the application then ends itself.
Option Strict On
Option Explicit On

Imports System
Imports System.Threading

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO

Public Class frmMain

    Public Sub New()
        MyBase.New()

        'Required for Windows Form Designer support
        InitializeComponent()

        'Add any constructor code after InitializeComponent call
    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frmMain)
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Pass As Boolean = True
        Dim Tries As Integer = 0

        Show()

        Do

            ' From the second pass on, the first process named "mlp" is killed; when none runs,
            ' indexing the empty array throws and is ignored.
            If Not Pass Then

                Try
                    Dim runningprocess As Process = Process.GetProcessesByName("mlp")(0)
                    runningprocess.Kill()
                Catch ex As Exception
                    ' Do not show
                End Try

            End If

            Pass = False

            Try
                Dim path As String = Application.StartupPath
                Dim files As String() = System.IO.Directory.GetFiles(path)
                Dim i As Integer

                ' Save the updated versions
                For i = 0 To UBound(files)
                    If files(i).EndsWith(".new", StringComparison.Ordinal) Then
                        ' Strips the four-character ".new" suffix, so "mlp.exe.new" becomes
                        ' "mlp.exe".
                        Dim bakfile As String = files(i).Substring(0, files(i).Length - 4)

                        If File.Exists(bakfile) Then
                            File.Delete(bakfile)
                        End If

                        File.Move(files(i), bakfile)
                    End If
                Next

                Dim StartupFile As String = ""

                ' Handle Startup Files
                If System.Environment.GetCommandLineArgs.Length > 1 Then
                    StartupFile = System.Environment.GetCommandLineArgs(1)
                End If

                If StartupFile <> "" Then
                    ' Quoting keeps a path containing spaces as one argument for mlp.exe.
                    StartupFile = """" & StartupFile & """"
                End If

                System.Diagnostics.Process.Start(System.IO.Path.Combine(path, "mlp.exe"), StartupFile)

            Catch ex As Exception
                ' After five tries, one second apart, the launcher gives up and ends.
                Tries += 1
                If Tries = 5 Then Exit Do
                Thread.Sleep(1000)
                Continue Do
            End Try

            ' Reached only after a successful start.
            Exit Do
        Loop

        Thread.Sleep(800)
        End

    End Sub

End Class
