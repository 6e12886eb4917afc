' Stands in for the vendor's update host, which this machine lacks. It offers whatever build is
' placed in a folder on this machine: the folder's version.txt holds that build's version on its
' first line (e.g. 2.0.2.0), and every other file in the folder (not in subfolders) is a file of
' that build. A folder that is missing or has no version.txt offers no build.
Imports System.IO

Public Class UpdateHost
    Private svFolder As String

    Public Sub New(ByVal svFolder As String)
        Me.svFolder = svFolder
    End Sub

    ''' <summary>The version of the build on offer, or Nothing when there is none.</summary>
    Public Function LatestVersion() As Version
        Dim svFile As String = Path.Combine(svFolder, "version.txt")
        If Not File.Exists(svFile) Then Return Nothing
        Return New Version(Trim(File.ReadAllLines(svFile)(0)))
    End Function

    ''' <summary>The names of the build's files.</summary>
    Public Function FileNames() As String()
        Dim aNames As New List(Of String)
        For Each svFile As String In Directory.GetFiles(svFolder)
            If LCase(Path.GetFileName(svFile)) <> "version.txt" Then aNames.Add(Path.GetFileName(svFile))
        Next
        Return aNames.ToArray()
    End Function

    Public Function Download(ByVal svName As String) As Byte()
        Return File.ReadAllBytes(Path.Combine(svFolder, svName))
    End Function
End Class
