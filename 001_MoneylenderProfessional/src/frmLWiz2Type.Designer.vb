<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLWiz2Type
	Inherits frmLoanWizTemplate

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents btnMortgage As System.Windows.Forms.Button
	Friend WithEvents btnPersonal As System.Windows.Forms.Button
	Friend WithEvents btnConstruction As System.Windows.Forms.Button
	Friend WithEvents btnMisc As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents btnFlex As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLWiz2Type))
		Me.btnMortgage = New System.Windows.Forms.Button()
		Me.btnPersonal = New System.Windows.Forms.Button()
		Me.btnConstruction = New System.Windows.Forms.Button()
		Me.btnMisc = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.btnFlex = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'btnMortgage
		'
		Me.btnMortgage.Image = CType(resources.GetObject("btnMortgage.Image"), System.Drawing.Image)
		Me.btnMortgage.Location = New System.Drawing.Point(32, 40)
		Me.btnMortgage.Name = "btnMortgage"
		Me.btnMortgage.Size = New System.Drawing.Size(54, 42)
		Me.btnMortgage.TabIndex = 1
		'
		'btnPersonal
		'
		Me.btnPersonal.Image = CType(resources.GetObject("btnPersonal.Image"), System.Drawing.Image)
		Me.btnPersonal.Location = New System.Drawing.Point(32, 85)
		Me.btnPersonal.Name = "btnPersonal"
		Me.btnPersonal.Size = New System.Drawing.Size(54, 42)
		Me.btnPersonal.TabIndex = 2
		'
		'btnConstruction
		'
		Me.btnConstruction.Image = CType(resources.GetObject("btnConstruction.Image"), System.Drawing.Image)
		Me.btnConstruction.Location = New System.Drawing.Point(32, 130)
		Me.btnConstruction.Name = "btnConstruction"
		Me.btnConstruction.Size = New System.Drawing.Size(54, 42)
		Me.btnConstruction.TabIndex = 3
		'
		'btnMisc
		'
		Me.btnMisc.Image = CType(resources.GetObject("btnMisc.Image"), System.Drawing.Image)
		Me.btnMisc.Location = New System.Drawing.Point(32, 220)
		Me.btnMisc.Name = "btnMisc"
		Me.btnMisc.Size = New System.Drawing.Size(54, 42)
		Me.btnMisc.TabIndex = 4
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(88, 40)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(280, 42)
		Me.Label1.TabIndex = 103
		Me.Label1.Text = "Mortgage - suitable for most mortgages"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(88, 85)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(280, 42)
		Me.Label2.TabIndex = 104
		Me.Label2.Text = "Auto/Personal Loan - suitable for any loan with a fixed payback schedule"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(88, 130)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(280, 42)
		Me.Label3.TabIndex = 105
		Me.Label3.Text = "Construction Loan - interest only payments with an increasing principal balance"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(88, 220)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(280, 42)
		Me.Label4.TabIndex = 106
		Me.Label4.Text = "Miscellaneous - Use the loan wizard to create your loan"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(88, 175)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(280, 42)
		Me.Label5.TabIndex = 108
		Me.Label5.Text = "FlexLoan - payments are credited when received, rewarding early payers"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'btnFlex
		'
		Me.btnFlex.Image = CType(resources.GetObject("btnFlex.Image"), System.Drawing.Image)
		Me.btnFlex.Location = New System.Drawing.Point(32, 175)
		Me.btnFlex.Name = "btnFlex"
		Me.btnFlex.Size = New System.Drawing.Size(54, 42)
		Me.btnFlex.TabIndex = 107
		'
		'frmLWiz2Type
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
		Me.ClientSize = New System.Drawing.Size(442, 316)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.btnFlex)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.btnMisc)
		Me.Controls.Add(Me.btnConstruction)
		Me.Controls.Add(Me.btnPersonal)
		Me.Controls.Add(Me.btnMortgage)
		Me.EnableBack = False
		Me.Name = "frmLWiz2Type"
		Me.Text = "Make a New Loan"
		Me.Title = "Choose a Preconfigured Loan Type"
		Me.Controls.SetChildIndex(Me.btnMortgage, 0)
		Me.Controls.SetChildIndex(Me.btnPersonal, 0)
		Me.Controls.SetChildIndex(Me.btnConstruction, 0)
		Me.Controls.SetChildIndex(Me.btnMisc, 0)
		Me.Controls.SetChildIndex(Me.Label1, 0)
		Me.Controls.SetChildIndex(Me.Label2, 0)
		Me.Controls.SetChildIndex(Me.Label3, 0)
		Me.Controls.SetChildIndex(Me.Label4, 0)
		Me.Controls.SetChildIndex(Me.btnFlex, 0)
		Me.Controls.SetChildIndex(Me.Label5, 0)
		Me.ResumeLayout(False)

	End Sub

End Class
