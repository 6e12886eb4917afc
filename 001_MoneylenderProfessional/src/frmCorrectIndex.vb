' Lets a user hunt through a record file byte by byte for the start of a readable record, treating
' each offset as a candidate 10-byte header: an Int64 length, a type byte and an active byte. The
' caller supplies the open FileStream and its BinaryReader, which the form seeks freely, so the
' caller's stream position is not kept. nvPos, held in the nmPos control, is the window start that
' every handler shares; the navigation buttons move it and then call LoadItems to rebuild the
' list. A double-click stores the chosen offset in nvPosition and closes with OK, so the caller
' reads nvPosition only after an OK result.
Imports System.IO
Imports Moneylender_Professional.MLP2
Public Class frmCorrectIndex

    Private fs As FileStream
    Private br As BinaryReader
    ''' <summary>
    ''' Indexed by the header's type byte; each entry's MaxID sets the upper bound of the length
    ''' check.
    ''' </summary>
    Private Indexes() As IndexList

    Public Sub New(ByVal fs As FileStream, ByVal br As BinaryReader, ByVal nvPos As Long, ByVal svType As String, _
                   ByVal nvLen As Integer, ByVal i() As IndexList)
        InitializeComponent()

        Me.fs = fs
        Me.br = br
        ' Goes through the property into nmPos, so it must come after InitializeComponent has
        ' created that control.
        Me.nvPos = nvPos
        Indexes = i

        ' Set once here, so the label keeps the starting position while the buttons move the
        ' window.
        lblPosition.Text = "LastGood @ " & nvPos & " - " & svType & " (" & nvLen & "by)"

        LoadItems()
    End Sub

    ''' <summary>
    ''' Backed by the nmPos numeric control instead of a field, so a value typed by the user and a
    ''' value set by code are the same thing.
    ''' </summary>
    Private Property nvPos() As Long
        Get
            Return CType(nmPos.Value, Long)
        End Get
        Set(ByVal Value As Long)
            nmPos.Value = CType(Value, Decimal)
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the list with one row per offset in the window, checking type, then length, then
    ''' the active byte, then a trial load, and stopping at the first check that fails.
    ''' </summary>
    Private Sub LoadItems()
    Dim nvFileSize As Long
    Dim nv As Integer

    Dim nvItem As ListViewItem

    Dim nvType As Byte
    Dim nvActive As Byte
    Dim nvLength As Long

    Dim nvMaxType As Byte

    Dim nt As LoanObject

        lvItems.BeginUpdate()
        lvItems.Items.Clear()

        nvFileSize = fs.Length

        ' The highest accepted type byte is the enum's value count minus one, e.g. 6 values accept
        ' types 0 to 5.
        nvMaxType = CType([Enum].GetValues(GetType(MLP2ObjectTypes)).Length - 1, Byte)

        ' The window is 100 offsets inclusive, e.g. nvPos 5000 gives 5000 to 5099.
        For nv = CType(nvPos, Integer) To CType(nvPos + 99, Integer)
            nvItem = New ListViewItem(CType(nv, String))
            nvItem.ImageIndex = 0
            nvItem.Tag = nv


            ' The header needs 10 bytes, so for a 1000-byte file offset 990 is still read and 991
            ' onward is marked EOF.
            If nv > (nvFileSize - 10) Then
                nvItem.SubItems.Add("EOF!!!")
                nvItem.SubItems.Add("EOF")
                nvItem.SubItems.Add("EOF")
                nvItem.SubItems.Add("EOF")
                nvItem.SubItems.Add("EOF")
            Else
                Call fs.Seek(nv, SeekOrigin.Begin)
                nvLength = br.ReadInt64()
                nvType = br.ReadByte
                nvActive = br.ReadByte

                If nvType < 0 Or nvType > nvMaxType Then
                    'Not a valid object type
                    nvItem.SubItems.Add("INVALID TYPE (" & nvType & ")")
                    nvItem.SubItems.Add(CType(nvLength, String))
                    nvItem.SubItems.Add(nvActive)
                    nvItem.SubItems.Add("N/A")
                    nvItem.SubItems.Add("INVALID")
                Else
                    nvItem.SubItems.Add(Config.EnumToName(CType(nvType, MLP2ObjectTypes)))
                    ' A length is accepted from 1 to MaxID + 500, e.g. MaxID 200 allows 1 to 700.
                    If ((nvLength < 1 Or nvLength > Indexes(nvType).MaxID + 500)) Then
                        'Invalid length, probably not on a good record
                        nvItem.SubItems.Add(CType(nvLength, String))
                        nvItem.SubItems.Add(nvActive)
                        nvItem.SubItems.Add(CType(Indexes(nvType).MaxID, String))
                        nvItem.SubItems.Add("Suspect ID")
                    Else
                        nvItem.SubItems.Add(CType(nvLength, String))
                        nvItem.SubItems.Add(nvActive)
                        nvItem.SubItems.Add(CType(Indexes(nvType).MaxID, String))

                        ' Only 0 and 255 count as valid active bytes; any other value skips the
                        ' trial load.
                        If (nvActive <> 0 And nvActive <> 255) Then
                            nvItem.SubItems.Add("BAD BOOLEAN")
                        Else
                            'See if the object will load
                            Call fs.Seek(nv, SeekOrigin.Begin)
                            Dim nvEntity As New FilePortfolio
                            nt = CType(nvEntity.CreateObjectInstance(CType(nvType, MLP2ObjectTypes)), LoanObject)
                            ' Any exception from ReadAll only marks the row Failed, so a bad
                            ' candidate never stops the scan.
                            Try
                                nt.ReadAll(br, False)
                                nvItem.SubItems.Add("Load Success - " & nt.ToString)
                                nvItem.ImageIndex = 1
                            Catch ex As Exception
                                nvItem.SubItems.Add("Failed")
                            End Try

                        End If
                    End If
                End If
            End If

            ' Every offset gets a row, whatever its checks gave.
            lvItems.Items.Add(nvItem)
        Next

        lvItems.EndUpdate()

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Moves back 1000 bytes but stops at 0, e.g. 600 becomes 0.
        nvPos = Math.Max(0, nvPos - 1000)
        LoadItems()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        nvPos = Math.Max(0, nvPos - 100)
        LoadItems()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' There is no upper clamp; a window past the end shows EOF rows.
        nvPos += 100
        LoadItems()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        nvPos += 1000
        LoadItems()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Closing with Cancel leaves nvPosition at 0.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub lvItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItems.SelectedIndexChanged

    End Sub

    Public nvPosition As Long = 0
    Private Sub lvItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItems.DoubleClick
        If lvItems.SelectedItems.Count <> 1 Then
            Exit Sub
        End If
        ' Tag holds the Integer offset from the scan, widened here to Long for the caller.
        nvPosition = CType(lvItems.SelectedItems.Item(0).Tag, Long)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
    Dim nvActive As Byte
        'Skip over any run of 215 bytes
        Do While nvPos < fs.Length
            Call fs.Seek(nvPos, SeekOrigin.Begin)
            nvActive = br.ReadByte
            If nvActive <> 215 Then Exit Do
            nvPos += 1
        Loop

        LoadItems()

    End Sub

    ''' <summary>
    ''' Scans up to 500000 bytes past nvPos in one pass, but lists only offsets whose type and
    ''' length checks pass.
    ''' </summary>
    Private Sub btnSuccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuccess.Click
        Dim nvFileSize As Long
    Dim nv As Integer

    Dim nvItem As ListViewItem

    Dim nvType As Byte
    Dim nvActive As Byte
    Dim nvLength As Long

    Dim nvMaxType As Byte

    Dim nt As LoanObject

        lvItems.BeginUpdate()
        lvItems.Items.Clear()

        nvFileSize = fs.Length

        nvMaxType = CType([Enum].GetValues(GetType(MLP2ObjectTypes)).Length - 1, Byte)

        ' Ends at the file length when that is nearer, e.g. nvPos 0 and a 20000-byte file scan 0
        ' to 20000, and the last offsets fall into the EOF branch.
        For nv = CType(nvPos, Integer) To CType(Math.Min(nvFileSize, nvPos + 500000L), Integer)
            nvItem = New ListViewItem(CType(nv, String))
            nvItem.ImageIndex = 0
            nvItem.Tag = nv


            If nv > (nvFileSize - 10) Then
                nvItem.SubItems.Add("EOF!!!")
                nvItem.SubItems.Add("EOF")
                nvItem.SubItems.Add("EOF")
                nvItem.SubItems.Add("EOF")
                nvItem.SubItems.Add("EOF")
            Else
                Call fs.Seek(nv, SeekOrigin.Begin)
                nvLength = br.ReadInt64()
                nvType = br.ReadByte
                nvActive = br.ReadByte

                If nvType < 0 Or nvType > nvMaxType Then
                    'Not a valid object type
                    nvItem.SubItems.Add("INVALID TYPE (" & nvType & ")")
                    nvItem.SubItems.Add(CType(nvLength, String))
                    nvItem.SubItems.Add(nvActive)
                    nvItem.SubItems.Add("N/A")
                    nvItem.SubItems.Add("INVALID")
                Else
                    nvItem.SubItems.Add(Config.EnumToName(CType(nvType, MLP2ObjectTypes)))
                    If ((nvLength < 1 Or nvLength > Indexes(nvType).MaxID + 500)) Then
                        'Invalid length, probably not on a good record
                        nvItem.SubItems.Add(CType(nvLength, String))
                        nvItem.SubItems.Add(nvActive)
                        nvItem.SubItems.Add(CType(Indexes(nvType).MaxID, String))
                        nvItem.SubItems.Add("Suspect ID")
                    Else
                        nvItem.SubItems.Add(CType(nvLength, String))
                        nvItem.SubItems.Add(nvActive)
                        nvItem.SubItems.Add(CType(Indexes(nvType).MaxID, String))

                        ' The row is added before its last column, and the column added below
                        ' still shows because it is the same item object.
                        lvItems.Items.Add(nvItem)

                        If (nvActive <> 0 And nvActive <> 255) Then
                            nvItem.SubItems.Add("BAD BOOLEAN")
                        Else
                            'See if the object will load
                            Call fs.Seek(nv, SeekOrigin.Begin)
                            Dim nvEntity As New FilePortfolio
                            nt = CType(nvEntity.CreateObjectInstance(CType(nvType, MLP2ObjectTypes)), LoanObject)
                            Try
                                nt.ReadAll(br, False)
                                nvItem.SubItems.Add("Load Success - " & nt.ToString)
                                nvItem.ImageIndex = 1
                            Catch ex As Exception
                                nvItem.SubItems.Add("Failed")
                            End Try

                        End If
                    End If
                End If
            End If

        Next

        ' EOF rows and rows with a bad type or length are never added, so the list can end up
        ' empty.
        lvItems.EndUpdate()

    End Sub
End Class
