''' <summary>
''' Shows a transaction's number and charges on a form and prints them as a one-page receipt. The
''' caller hands over the transaction, the buyer's account and the product through the three
''' write-only properties. The print handler reads all three, so all must be set before the Print
''' button is used. Clicking Print asks the user to confirm through a print dialog and then starts
''' the print document. The print document draws a logo and header, then a two-column list of
''' product, charges, masked card, date and customer details.
''' </summary>
Public Class frmPrintReceipt
    Inherits BelreRo.frmWelcome

    ''' <summary>
    ''' Set only through the write-only properties below and read only by the page-drawing handler.
    ''' </summary>
    Private trans As GardeDor.TransactionData
    Private usr As GardeDor.UserAccount
    Private prod As GardeDor.Product

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public WriteOnly Property Transaction() As GardeDor.TransactionData
        Set(ByVal Value As GardeDor.TransactionData)
            ' The text boxes are filled as soon as the transaction is assigned, so the on-screen
            ' figures match what will be printed.
            trans = Value
            txtNumber.Text = trans.TransactionNumber
            ' FormatNumber rounds to two decimals with grouping, so an amount of 1234.5 shows as
            ' US$1,234.50.
            txtAmount.Text = "US$" & FormatNumber(trans.Amount, 2)
            txtTax.Text = "US$" & FormatNumber(trans.Tax, 2)
            txtTotal.Text = "US$" & FormatNumber(trans.TotalCharge, 2)
        End Set
    End Property

    Public WriteOnly Property User() As GardeDor.UserAccount
        Set(ByVal Value As GardeDor.UserAccount)
            usr = Value
        End Set
    End Property

    Public WriteOnly Property Product() As GardeDor.Product
        Set(ByVal Value As GardeDor.Product)
            prod = Value
        End Set
    End Property

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' If the dialog is cancelled, nothing is printed.
        If dlgPrint.ShowDialog() = DialogResult.OK Then
            pdReceipt.Print()
        End If
    End Sub

    ''' <summary>
    ''' Draws the whole receipt on one page. HasMorePages is never set, so it stays False and
    ''' printing ends after this page.
    ''' </summary>
    Private Sub pdReceipt_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pdReceipt.PrintPage
        Dim objEventArgs As System.Drawing.Printing.PrintPageEventArgs = CType(e, System.Drawing.Printing.PrintPageEventArgs)
        Dim objGraphics As Graphics = objEventArgs.Graphics
        Dim fontTitle As Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontLine As Font = New Font("Arial", 14, FontStyle.Regular, GraphicsUnit.Point)
        Dim fontFinePrint As Font = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Point)
        Dim sfCenter As New StringFormat
        sfCenter.Alignment = StringAlignment.Center
        sfCenter.LineAlignment = StringAlignment.Center

        Dim sfLeft As New StringFormat
        sfLeft.Alignment = StringAlignment.Near
        sfLeft.LineAlignment = StringAlignment.Near

        Dim sfRight As New StringFormat
        sfRight.Alignment = StringAlignment.Far
        sfRight.LineAlignment = StringAlignment.Far

        ' The logo is the image already loaded into the picture box, scaled to 300 by 51 and drawn
        ' at the top of the page.
        objGraphics.DrawImage(pbTW.Image, 275, 0, 300, 51)
        ' The contact line and the header below it are centred in a box that runs from x 100 to x
        ' 750.
        objGraphics.DrawString("support@vendor.example - 555-0100 - 555-0199", fontTitle, Brushes.Black, New RectangleF(100, 53, 650, 47), sfCenter)
        ' The header date is the day of printing, while the Date row further down shows the
        ' transaction's own date.
        objGraphics.DrawString("Transaction Receipt - " & FormatDateTime(Today.Date, DateFormat.ShortDate), fontFinePrint, Brushes.Black, New RectangleF(100, 100, 650, 30), sfCenter)

        ' ypos is the running top edge of the next row and starts just below the header.
        Dim ypos As Single = 130
        Dim word1 As String
        Dim word2 As String

        'Print the boxes product information
        word1 = prod.Name
        word2 = CStr(trans.LicenseCount) & " license(s)"

        ' Each row draws the label flush left and the value flush right in the same 450-wide band
        ' starting at x 180, so both share one line.
        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ' Rows are drawn in the 12-point font but spaced by the height of the 14-point font,
        ' taking the taller of the two strings. This leaves a little extra room between lines.
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height)

        word1 = "Price"
        word2 = "US$" & FormatNumber(trans.Amount, 2)

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height)

        word1 = "Tax"
        word2 = "US$" & FormatNumber(trans.Tax, 2)

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height)

        word1 = "Total Charge"
        word2 = "US$" & FormatNumber(trans.TotalCharge, 2)

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ' Doubling the step leaves an empty row between the charges and the payment details.
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height) * 2

        word1 = "Charged to Card:"
        ' All but the last four characters are replaced by asterisks, and the asterisk string caps
        ' them at 16. A 16-digit card prints as 12 asterisks plus its last four digits. The card
        ' number must have at least four characters, because Len minus 4 is used as the Mid
        ' length.
        word2 = Mid("****************", 1, Len(trans.CardNumber) - 4) & Mid(trans.CardNumber, Len(trans.CardNumber) - 3)

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height)

        word1 = "Date:"
        word2 = FormatDateTime(trans.TransactionDateTime, DateFormat.ShortDate)

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height)

        word1 = "Transaction Number:"
        word2 = trans.TransactionNumber

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ' Another double step separates the transaction block from the customer block.
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height) * 2

        word1 = "Customer Information"

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        ' The heading row has no value, so word2 still holds the transaction number from the row
        ' above. Its height also counts toward this row's step.
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height)

        word1 = "Name:"
        ' The name is printed last name first, with a comma between the two parts.
        word2 = usr.LastName & ", " & usr.FirstName

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height)

        word1 = "Company:"
        word2 = usr.Company

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height)

        word1 = "Email:"
        word2 = usr.Email

        objGraphics.DrawString(word1, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word1, fontLine).Height), sfLeft)
        objGraphics.DrawString(word2, fontFinePrint, Brushes.Black, New RectangleF(180, ypos, 450, objGraphics.MeasureString(word2, fontLine).Height), sfRight)
        ypos += Math.Max(objGraphics.MeasureString(word1, fontLine).Height, objGraphics.MeasureString(word2, fontLine).Height)

        ' The fonts and string formats are created anew for each page, so they are disposed here
        ' once drawing is done.
        fontTitle.Dispose()
        fontLine.Dispose()
        fontFinePrint.Dispose()
        sfCenter.Dispose()
        sfLeft.Dispose()
        sfRight.Dispose()
    End Sub


End Class
