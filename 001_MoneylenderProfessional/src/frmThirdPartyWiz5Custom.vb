''' <summary>
''' Wizard page for four custom fields whose captions the caller supplies through the write-only
''' Custom1 to Custom4 properties; each text box is loaded from its ThirdParty key on ThirdParty_Set
''' and written back under that key by WriteData.
''' </summary>
Public Class frmThirdPartyWiz5Custom
    Inherits Moneylender_Professional.frmThirdPartyWizTemplate

    ''' <summary>
    ''' Appends a colon to the caption, so a value of "Ref" shows as "Ref:"; there is no getter.
    ''' </summary>
    Public WriteOnly Property Custom1() As String
        Set(ByVal Value As String)
            lblCustom1.Text = Value + ":"
        End Set
    End Property
    Public WriteOnly Property Custom2() As String
        Set(ByVal Value As String)
            lblCustom2.Text = Value + ":"
        End Set
    End Property
    Public WriteOnly Property Custom3() As String
        Set(ByVal Value As String)
            lblCustom3.Text = Value + ":"
        End Set
    End Property
    Public WriteOnly Property Custom4() As String
        Set(ByVal Value As String)
            lblCustom4.Text = Value + ":"
        End Set
    End Property


    Protected Overrides Sub VerifyDialog()
        'Custom allows blank values
    End Sub

    Protected Overrides Sub WriteData()

        ' Keys match those read in the ThirdParty_Set handler, so each value round-trips
        ' unchanged, blanks included.
        ThirdParty("Custom1") = txtCustom1.Text
        ThirdParty("Custom2") = txtCustom2.Text
        ThirdParty("Custom3") = txtCustom3.Text
        ThirdParty("Custom4") = txtCustom4.Text

    End Sub

    Private Sub frmThirdPartyWiz5Custom_ThirdParty_Set() Handles Me.ThirdParty_Set
        txtCustom1.Text = ThirdParty("Custom1")
        txtCustom2.Text = ThirdParty("Custom2")
        txtCustom3.Text = ThirdParty("Custom3")
        txtCustom4.Text = ThirdParty("Custom4")
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustom4.Enter, txtCustom3.Enter, txtCustom1.Enter, txtCustom2.Enter
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
