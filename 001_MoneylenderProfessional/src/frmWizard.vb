''' <summary>
''' Base of every wizard page. Wizards.vb reads the page's DialogResult: OK goes on (Next),
''' Yes finishes, Retry goes back one page and Cancel leaves the wizard.
''' </summary>
Public Class frmWizard

    Private svWizardText As String
    Private svTitle As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>The page's heading, shown after the wizard's name in the caption.</summary>
    Public Property Title() As String
        Get
            Return svTitle
        End Get
        Set(ByVal Value As String)
            If IsNothing(svWizardText) Then svWizardText = Text
            svTitle = Value
            Text = svWizardText & " - " & Value
        End Set
    End Property

    Public Property EnableBack() As Boolean
        Get
            Return btnBack.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnBack.Enabled = Value
        End Set
    End Property

    Public Property EnableNext() As ButtonEnableStates
        Get
            Return GetState(btnNext)
        End Get
        Set(ByVal Value As ButtonEnableStates)
            SetState(btnNext, Value)
        End Set
    End Property

    Public Property EnableFinish() As ButtonEnableStates
        Get
            Return GetState(btnFinish)
        End Get
        Set(ByVal Value As ButtonEnableStates)
            SetState(btnFinish, Value)
        End Set
    End Property

    ''' <summary>The wizard button that Enter presses.</summary>
    Public Shadows WriteOnly Property AcceptButton() As WizardButtons
        Set(ByVal Value As WizardButtons)
            MyBase.AcceptButton = New Button() {btnBack, btnNext, btnFinish, btnCancel}(Value)
        End Set
    End Property

    ''' <summary>Read from the button's Tag: Visible reads False until the form is shown.</summary>
    Private Function GetState(ByVal btn As Button) As ButtonEnableStates
        Return If(IsNothing(btn.Tag), ButtonEnableStates.Enabled, CType(btn.Tag, ButtonEnableStates))
    End Function

    Private Sub SetState(ByVal btn As Button, ByVal state As ButtonEnableStates)
        btn.Tag = state
        btn.Visible = state <> ButtonEnableStates.Hidden
        btn.Enabled = state = ButtonEnableStates.Enabled
    End Sub

    ''' <summary>Checks the page's input and sets the buttons to match.</summary>
    Protected Overridable Sub VerifyDialog()
    End Sub

    ''' <summary>Copies the page's input into the object it edits.</summary>
    Protected Overridable Sub WriteData()
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        DialogResult = DialogResult.Retry
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        WriteData()
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        WriteData()
        DialogResult = DialogResult.Yes
    End Sub
End Class
