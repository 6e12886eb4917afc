' Sets up the portfolio settings form: after the designer builds the controls, the constructor
' points the help provider at the help catalog and fills each combo box. Two boxes list the names
' of permission and delay-mode enums, the currency box gets a fixed list of symbol-and-label
' entries, and two boxes list the names of 1098 enums. Dispose releases the designer's component
' container before handing off to the base form.
Imports Moneylender_Professional.MLP2


Partial Public Class frmPortfolioSettings
    Inherits System.Windows.Forms.Form

#Region "CONSTRUCTOR"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.mlpHelp.HelpNamespace = MLP2.Help.HelpCatalog

        ' BeginUpdate and EndUpdate bracket the refill so the box repaints once rather than after
        ' every added item.
        Me.cmbAnonymousPermission.BeginUpdate()
        Me.cmbAnonymousPermission.Items.Clear()
        ' Enum.GetNames returns names ordered by underlying value, so a list index matches the
        ' name's position in that order, not necessarily its numeric value.
        Me.cmbAnonymousPermission.Items.AddRange([Enum].GetNames(GetType(UserAuthorityTypes)))
        Me.cmbAnonymousPermission.EndUpdate()
        ' Selecting index 0 needs at least one item; an empty list would throw
        ' ArgumentOutOfRangeException.
        Me.cmbAnonymousPermission.SelectedIndex = 0

        Me.cmbDelayType.BeginUpdate()
        Me.cmbDelayType.Items.Clear()
        Me.cmbDelayType.Items.AddRange(Config.EnumNames(GetType(DelayModes)))
        Me.cmbDelayType.EndUpdate()
        Me.cmbDelayType.SelectedIndex = 0

        Me.cmbCurrency.BeginUpdate()
        Me.cmbCurrency.Items.Clear()
        ' "Custom" is added first so the SelectedIndex of 0 set below makes it the default
        ' currency.
        Me.cmbCurrency.Items.Add("Custom")
        Me.cmbCurrency.Items.Add("$ - Dollars")
        Me.cmbCurrency.Items.Add("£ - Pounds")
        Me.cmbCurrency.Items.Add("¥ - Yen")
        Me.cmbCurrency.Items.Add("€ - Euro")
        ' Each symbol is built at run time: Val parses the "&H" string as a hexadecimal number and
        ' ChrW turns that code point into a character.
        Me.cmbCurrency.Items.Add(ChrW(Val("&H0192")) & " - Florin")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H060B")) & " - Afghani")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H09F2")) & " - Rupee mark")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H09F3")) & " - Bengali rupee")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H0AF1")) & " - Gujarati rupee")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H0BF9")) & " - Tamil rupee")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H0E3F")) & " - Baht")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H17DB")) & " - Riel")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H2133")) & " - Script M")
        Me.cmbCurrency.Items.Add(ChrW(Val("&HFDFC")) & " - Rial")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20A1")) & " - Colon")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20A2")) & " - Cruzeiro")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20A3")) & " - Franc")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20A4")) & " - Lira")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20A5")) & " - Mill")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20A6")) & " - Naira")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20A7")) & " - Peseta")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20A8")) & " - Rupee")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20A9")) & " - Won")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20AA")) & " - New Sheqel")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20AB")) & " - Dong")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20AD")) & " - Kip")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20AE")) & " - Tugrik")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20AF")) & " - Drachma")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20B0")) & " - German Penny")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20B1")) & " - Peso")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20B2")) & " - Guarani")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20B3")) & " - Austral")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20B4")) & " - Hryvnia")
        Me.cmbCurrency.Items.Add(ChrW(Val("&H20B5")) & " - Cedi")
        Me.cmbCurrency.Items.Add("¤ - Generic Symbol")
        Me.cmbCurrency.EndUpdate()
        Me.cmbCurrency.SelectedIndex = 0

        ' These two boxes are filled without BeginUpdate and without a SelectedIndex, so they
        ' start with no selection (SelectedIndex -1).
        Dim enumListing As String() = [Enum].GetNames(GetType(Form1098AddressSources))
        Me.cmb1098Address.Items.Clear()
        Me.cmb1098Address.Items.AddRange(enumListing)

        enumListing = [Enum].GetNames(GetType(Form1098OriginationDates))
        Me.cmb1098MortgageOrigination.Items.Clear()
        Me.cmb1098MortgageOrigination.Items.AddRange(enumListing)

    End Sub

#End Region

#Region "Windows Form Designer generated code"

    'Required by the Windows Form Designer

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components stays Nothing when the designer created no container, so the check avoids
            ' a null call.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is true, so the form's own handles are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
