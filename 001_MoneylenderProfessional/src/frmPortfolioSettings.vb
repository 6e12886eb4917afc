' Declares the controls and data fields of a tabbed Windows Forms dialog with OK and Cancel
' buttons, numeric fields for a network port number and a maximum user count, check boxes for
' auto-publishing and anonymous access, and combo boxes for anonymous permission and currency.
' Because the class is Partial, these fields are shared with every other part of
' frmPortfolioSettings. The three private MLP2 fields hold a portfolio, its header and a default
' loan.
Partial Public Class frmPortfolioSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as the IContainer interface, so any container implementation can be assigned here; it
    ''' stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each WithEvents field lets methods with a matching Handles clause receive that control's
    ''' events, and assigning a new object to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    ''' <summary>
    ''' A HelpProvider only supplies help for controls that have been given help strings or keywords
    ''' through it.
    ''' </summary>
    Friend WithEvents mlpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPrincipal As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown exposes its Value as Decimal, clamped between Minimum and Maximum, so reading
    ''' it as a whole number needs a conversion.
    ''' </summary>
    Friend WithEvents nmNetworkPortNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkNetworkAutoPublish As System.Windows.Forms.CheckBox
    Friend WithEvents Tabs As System.Windows.Forms.TabControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nmMaxUsers As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbAnonymousPermission As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkAnonymousAccess As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents txtBorrower1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    ''' <summary>
    ''' Not declared WithEvents, so events on these objects cannot be wired through Handles clauses.
    ''' </summary>
    Private pfl As MLP2.Portfolio
    Private phead As MLP2.PortfolioHeader
    Private DefaultLoan As MLP2.Loan
End Class
