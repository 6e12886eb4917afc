' Displays a local key split into six six-character boxes and collects a six-group activation key,
' moving focus between the entry boxes as each fills or empties. LocalKey and SetParent must be
' set before the form loads, because Load slices the local key and reads the parent's email
' address. Each completed group calls CheckKey, which hands the dash-joined key and the local key
' to the parent's cak and enables Next from the result.
#Region " Option Statements "

Option Strict On
Option Explicit On

#End Region

#Region " Imports "

Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

#End Region

Public Class frmPhoneLocalKey
    Inherits BelreRo.frmWelcome

    ''' <summary>
    ''' Parent supplied through SetParent, used for the email line on load and for checking the key.
    ''' </summary>
    Private prnt As Activate

    ''' <summary>
    ''' Load reads six-character groups at positions 1, 8, 15, 22, 29 and 36, so one separator
    ''' character between groups, 41 characters in all.
    ''' </summary>
    Private svLocal As String
    Private svActivation As String

    Private Sub frmPhoneLocalKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitializeComponent()



        Me.Topic = GetString(54)
        ' A shorter key leaves later boxes empty; a 20-character key fills the first three boxes
        ' and leaves the last three blank.
        Me.txtKey1.Text = Mid(Me.svLocal, 1, 6)
        Me.txtKey2.Text = Mid(Me.svLocal, 8, 6)
        Me.txtKey3.Text = Mid(Me.svLocal, 15, 6)
        Me.txtKey4.Text = Mid(Me.svLocal, 22, 6)
        Me.txtKey5.Text = Mid(Me.svLocal, 29, 6)
        Me.txtKey6.Text = Mid(Me.svLocal, 36, 6)
        ' Reads the parent's email address, so prnt must already be set here.
        Me.lblDetails.Text = "To activate the software, please call Contoso Software at 555-0100 and provide them with this information:" & vbCrLf & "Moneylender Professional" & vbCrLf & "Version 2.000" & vbCrLf & prnt.EmailAddress & vbCrLf & "When you furnish the Local Key, they will be able to generate an Activation Key for you."
    End Sub

#Region " Properties "


    Friend WriteOnly Property LocalKey() As String
        Set(ByVal Value As String)
            Me.svLocal = Value
        End Set
    End Property

    Friend ReadOnly Property ActivationKey() As String
        Get
            Dim Str As String

            ' Dash-joined like the string CheckKey checks; six full groups give 41 characters.
            Str = Me.txtActive1.Text & "-" & _
                    Me.txtActive2.Text & "-" & _
                    Me.txtActive3.Text & "-" & _
                    Me.txtActive4.Text & "-" & _
                    Me.txtActive5.Text & "-" & _
                    Me.txtActive6.Text

            Return Str
        End Get
    End Property

#End Region


    Private Sub txtActive1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtActive1.TextChanged
        ' At six characters, focus moves to the next box with its whole text selected so typing
        ' replaces it, then the key is checked.
        If Len(Me.txtActive1.Text) = 6 Then
            Me.txtActive2.Focus()
            Me.txtActive2.SelectionLength = 6
            Me.txtActive2.SelectionStart = 0
            Me.CheckKey()
        End If


    End Sub

    Private Sub txtActive2_KeyPress(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtActive2.TextChanged
        If Len(Me.txtActive2.Text) = 6 Then
            Me.txtActive3.Focus()
            Me.txtActive3.SelectionLength = 6
            Me.txtActive3.SelectionStart = 0
            Me.CheckKey()
        ElseIf Len(Me.txtActive2.Text) = 0 Then
            ' An emptied box sends focus back; a start of 7 lies past the six characters, so the
            ' caret lands at the end.
            Me.txtActive1.Focus()
            Me.txtActive1.SelectionStart = 7
            Me.txtActive1.SelectionLength = 0
        End If
    End Sub

    Private Sub txtActive3_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtActive3.TextChanged
        If Len(Me.txtActive3.Text) = 6 Then
            Me.txtActive4.Focus()
            Me.txtActive4.SelectionLength = 6
            Me.txtActive4.SelectionStart = 0
            Me.CheckKey()
        ElseIf Len(Me.txtActive3.Text) = 0 Then
            Me.txtActive2.Focus()
            Me.txtActive2.SelectionStart = 7
            Me.txtActive2.SelectionLength = 0
        End If
    End Sub

    Private Sub txtActive4_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtActive4.TextChanged
        If Len(Me.txtActive4.Text) = 6 Then
            Me.txtActive5.Focus()
            Me.txtActive5.SelectionLength = 6
            Me.txtActive5.SelectionStart = 0
            Me.CheckKey()
        ElseIf Len(Me.txtActive4.Text) = 0 Then
            Me.txtActive3.Focus()
            Me.txtActive3.SelectionStart = 7
            Me.txtActive3.SelectionLength = 0
        End If
    End Sub


    Private Sub txtActive5_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtActive5.TextChanged
        If Len(Me.txtActive5.Text) = 6 Then
            Me.txtActive6.Focus()
            Me.txtActive6.SelectionLength = 6
            Me.txtActive6.SelectionStart = 0
            Me.CheckKey()
        ElseIf Len(Me.txtActive5.Text) = 0 Then
            Me.txtActive4.Focus()
            Me.txtActive4.SelectionStart = 7
            Me.txtActive4.SelectionLength = 0
        End If
    End Sub

    Private Sub txtActive6_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtActive6.TextChanged
        If Len(Me.txtActive6.Text) = 6 Then
            ' The last box has nowhere to advance, so it only checks the key.
            Me.CheckKey()
        ElseIf Len(Me.txtActive6.Text) = 0 Then
            Me.txtActive5.Focus()
            Me.txtActive5.SelectionStart = 7
            Me.txtActive5.SelectionLength = 0
        End If
    End Sub

    Friend Sub SetParent(ByRef pt As Activate)
        Me.prnt = pt
    End Sub


    Public Sub CheckKey()

        ' Nothing changes until every box holds exactly six characters, so Next keeps its earlier
        ' state while the key is incomplete.
        If Len(Me.txtActive1.Text) = 6 And Len(Me.txtActive2.Text) = 6 _
            And Len(Me.txtActive3.Text) = 6 And Len(Me.txtActive4.Text) = 6 _
            And Len(Me.txtActive5.Text) = 6 And Len(Me.txtActive6.Text) = 6 Then

            Me.NextEnabled = Me.prnt.cak(Me.txtActive1.Text & "-" & Me.txtActive2.Text & "-" & _
                            Me.txtActive3.Text & "-" & Me.txtActive4.Text & "-" & _
                            Me.txtActive5.Text & "-" & Me.txtActive6.Text, Me.svLocal)

            ' Cancel stays enabled only while the key fails the check.
            Me.CancelEnabled = Not Me.NextEnabled

        End If

    End Sub

End Class
