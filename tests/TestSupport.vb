Imports System.IO
Imports NUnit.Framework

''' <summary>
''' Runs once for the whole test assembly: the program's settings go to a file of the test run's
''' own, before anything reads MLP2.Config.
''' </summary>
<SetUpFixture>
Public Class TestSupport

    Public Shared svTempRoot As String

    <OneTimeSetUp>
    Public Sub PointSettingsAtTempFolder()
        svTempRoot = Path.Combine(Path.GetTempPath(), "mlptests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(svTempRoot)
        Environment.SetEnvironmentVariable("MLP_CONFIG_FILE", Path.Combine(svTempRoot, "mlp.config"))
    End Sub

    ''' <summary>A new empty folder under the run's temp folder.</summary>
    Public Shared Function NewFolder() As String
        Dim svDir As String = Path.Combine(svTempRoot, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(svDir)
        Return svDir
    End Function

    ''' <summary>
    ''' Answers the next modal dialogs of type T as a user would: each time one is open, answer
    ''' runs on it (fill it in, then close it with a DialogResult). Returns how many were answered.
    ''' </summary>
    Public Shared Function AnswerDialogs(Of T As Form)(ByVal answer As Action(Of T), ByVal work As Action) As Integer
        Dim nvCount As Integer = 0
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If TypeOf f Is T AndAlso f.Visible AndAlso f.Modal Then
                                         nvCount += 1
                                         answer(DirectCast(f, T))
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            work()
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
        Return nvCount
    End Function
End Class
