' Keeps a bitmap alongside a byte copy of its pixels, four bytes per pixel in A, R, G, B order,
' walked column by column (x outer, y inner). Every path that replaces the bitmap (constructor,
' Read, FromFile, the Picture setter and a shrinking Condense) ends with CreateByteArray, so Write
' always emits width, height and then that copy. Read consumes exactly the layout Write produces.
Namespace MLP1
Class SimpleImage

    Private Image As Bitmap
    Private file As Byte()
    Sub New(ByVal X As Integer, ByVal Y As Integer)
        'Creates a white Image
        Image = New Bitmap(X, Y, Imaging.PixelFormat.Format24bppRgb)
        For x1 = 0 To X - 1
            For y1 = 0 To Y - 1
                Image.SetPixel(x1, y1, Color.White)
            Next
        Next
        CreateByteArray()
    End Sub

    Friend Sub Read(ByVal br As IO.BinaryReader)
        Dim Width As Integer = br.ReadInt32
        Dim Height As Integer = br.ReadInt32
        If Width <= 0 OrElse Height <= 0 Then
            Throw New IO.InvalidDataException("Invalid image dimensions.")
        End If
        '4 bytes per pixel including alpha
        Dim pixelBytes As Long = CLng(Width) * CLng(Height) * 4L
        ' CreateByteArray computes this size in Integer arithmetic, so larger dimensions are
        ' rejected here first.
        If pixelBytes > Integer.MaxValue Then
            Throw New IO.InvalidDataException("Invalid image dimensions.")
        End If
        ' A non-seekable stream skips this check and relies on ReadByte failing at end of stream.
        If br.BaseStream.CanSeek AndAlso pixelBytes > br.BaseStream.Length - br.BaseStream.Position Then
            Throw New IO.InvalidDataException("Image data is shorter than its dimensions.")
        End If
        Image = New Bitmap(Width, Height)
        Image.SetResolution(100, 100)
        For x As Integer = 0 To Width - 1
            For y As Integer = 0 To Height - 1
                ' The four ReadByte calls are evaluated left to right as A, R, G, B, matching the
                ' order CreateByteArray writes.
                Image.SetPixel(x, y, Color.FromArgb(br.ReadByte, br.ReadByte, br.ReadByte, br.ReadByte))
            Next
        Next
        CreateByteArray()
    End Sub

    Friend Sub Write(ByVal bw As IO.BinaryWriter)
        bw.Write(Image.Width)
        bw.Write(Image.Height)
        bw.Write(file)
    End Sub

    Friend Sub FromFile(ByVal svFile As String)
        Using loaded As Bitmap = CType(Bitmap.FromFile(svFile), Bitmap)
            ' The bitmap is copied so the file-backed one can be disposed while the copy stays
            ' usable.
            Image = New Bitmap(loaded)
        End Using
        CreateByteArray()
    End Sub

    Friend Property Picture As Image
        Get
            Return Image
        End Get
        Set(value As Image)
            ' The setter only accepts a Bitmap; any other Image type makes this cast throw.
            Image = CType(value, Bitmap)
            CreateByteArray()
        End Set
    End Property

    Private Sub CreateByteArray()

        '4 bytes per pixel including alpha
        ReDim file(Image.Width * Image.Height * 4 - 1)
        Dim i As Integer = 0
        For x As Integer = 0 To Image.Width - 1
            For y As Integer = 0 To Image.Height - 1
                Dim intColor As Color = Image.GetPixel(x, y)
                file(i) = intColor.A
                file(i + 1) = intColor.R
                file(i + 2) = intColor.G
                file(i + 3) = intColor.B
                i += 4
            Next y
        Next x

    End Sub

    ''' <summary>
    ''' Condenses Image
    ''' </summary>
    ''' <param name="x">New Width</param>
    ''' <param name="y">New Height</param>
    Friend Sub Condense(ByVal x As Integer, ByVal y As Integer)
        ' The image is only rebuilt if at least one side shrinks; a larger target side is clamped
        ' to the current size.
        If x < Image.Width Or y < Image.Height Then

            If x > Image.Width Then x = Image.Width
            If y > Image.Height Then y = Image.Height

            Dim Condensed As New Bitmap(x, y, Imaging.PixelFormat.Format32bppArgb)
            Dim xFactor As Single = CSng(Image.Width / x)
            Dim yFactor As Single = CSng(Image.Height / y)
            ' Each output pixel averages a block of floor(xFactor) by floor(yFactor) source
            ' pixels. For example, 10x10 condensed to 3x4 gives factors 3.33 and 2.5, so each
            ' block is 3x2 and holds 6 samples. Output column 2 reads source columns 6 to 8, and
            ' column 9 is never sampled.
            Dim neighbors(Math.Floor(xFactor) * Math.Floor(yFactor) - 1) As Color
            For i As Integer = 0 To x - 1
                For j As Integer = 0 To y - 1
                    'Collect neighboring pixels
                    For n As Integer = 0 To Math.Floor(xFactor) - 1
                        For m As Integer = 0 To Math.Floor(yFactor) - 1
                            ' The array is reused for every output pixel, and each slot is
                            ' overwritten every time.
                            neighbors(n * Math.Floor(yFactor) + m) = Image.GetPixel(Math.Floor(i * xFactor + n), Math.Floor(j * yFactor + m))
                        Next
                    Next
                    Condensed.SetPixel(i, j, ComputeAverage(neighbors))
                Next
            Next

            Image = Condensed
            CreateByteArray()
        End If
    End Sub

    Private Function ComputeAverage(ByVal colors() As Color) As Color

        Dim newRGB(3) As Byte
        ' Alpha is always set to 255, whatever the source alpha.
        newRGB(0) = 255
        Dim dblR As Single = 0
        For r As Integer = 0 To colors.GetUpperBound(0)
            dblR += colors(r).R
        Next
        ' CByte rounds halves to even: channel values 10 and 11 average to 10.5, which becomes 10.
        newRGB(1) = CByte(dblR / (colors.GetUpperBound(0) + 1))
        dblR = 0
        For r As Integer = 0 To colors.GetUpperBound(0)
            dblR += colors(r).G
        Next
        newRGB(2) = CByte(dblR / (colors.GetUpperBound(0) + 1))
        dblR = 0
        For r As Integer = 0 To colors.GetUpperBound(0)
            dblR += colors(r).B
        Next
        newRGB(3) = CByte(dblR / (colors.GetUpperBound(0) + 1))

        Return Color.FromArgb(newRGB(0), newRGB(1), newRGB(2), newRGB(3))
    End Function

End Class
End Namespace
