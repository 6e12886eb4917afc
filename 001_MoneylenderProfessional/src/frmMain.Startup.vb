Option Strict Off
Option Explicit On 
Imports TWUtilities40
Imports TWSharedLib40

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Non-Form-related Variables"

	Private bLoading As Boolean = True
	Private bTest As Boolean = False
	Private bIgnoreProgress As Boolean = False

	'remembers the page that was printed last time, so the fill-down
	'feature works properly (not really necessary on a screen)
	Private PrintTempSettings(1) As Integer

	''' <summary>
	''' Windows Forms needs a single-threaded apartment for common dialogs, the clipboard and drag
	''' and drop.
	''' </summary>
	<System.STAThreadAttribute()>
	Public Shared Sub Main()
		' The message loop runs until this form closes, and closing it ends the program.
		Application.Run(frmMain)
	End Sub

#End Region

	Public Sub New()
		MyBase.New()
		' Visual styles must be enabled before any control is created, so this call has to stay
		' ahead of InitializeComponent or the controls draw in the classic style.
		Application.EnableVisualStyles()
		InitializeComponent()
		' The icon is read from a resource embedded in this assembly under the form's namespace,
		' so renaming the namespace or the file makes this constructor throw.
		Icon = New System.Drawing.Icon(Me.GetType(), "MLP.ico")
	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' disposing is False when the finalizer calls this, and then only the base cleanup runs
		' because the held components may already have been finalized.
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		' The base call must always run, even when disposing is False, so the window handle and
		' the child controls are released.
		MyBase.Dispose(disposing)
	End Sub
End Class
