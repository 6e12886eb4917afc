Imports System.IO

''' <summary>
''' Checks the update host for a newer build and downloads its files beside the program as
''' NAME.new, which AppRun puts in place at the next start.
''' </summary>
Public Class ApplicationUpdate

    Public Event StatusUpdate(ByVal message As String)

    ''' <summary>
    ''' Where the update host is: a folder on this machine served by UpdateHost. New takes it from
    ''' the BELRERO_UPDATES environment variable, else the folder "updates" beside the program.
    ''' </summary>
    Public Property UpdateSource() As String

    Public Sub New()
        UpdateSource = Environment.GetEnvironmentVariable("BELRERO_UPDATES")
        If UpdateSource = "" Then UpdateSource = Path.Combine(Application.StartupPath, "updates")
    End Sub

    ''' <summary>
    ''' appInfo is "Title|Code|Version". Returns True when a build newer than currentVersion was
    ''' downloaded into installDir. The stand-in host asks for no licence key.
    ''' </summary>
    Public Function CheckAndDownload(ByVal appInfo As String, ByVal currentVersion As Version, ByVal installDir As String, ByVal licenceKey As String) As Boolean
        Dim svTitle As String = Split(appInfo, "|")(0)
        RaiseEvent StatusUpdate("Checking for updates to " & svTitle & "...")
        Dim host As New UpdateHost(UpdateSource)
        Dim verNew As Version = host.LatestVersion()
        If verNew Is Nothing OrElse verNew <= currentVersion Then
            RaiseEvent StatusUpdate(svTitle & " is up to date.")
            Return False
        End If
        For Each svName As String In host.FileNames()
            RaiseEvent StatusUpdate("Downloading " & svName & "...")
            File.WriteAllBytes(Path.Combine(installDir, svName & ".new"), host.Download(svName))
        Next
        RaiseEvent StatusUpdate("Version " & verNew.ToString() & " of " & svTitle & " downloaded.")
        Return True
    End Function
End Class
