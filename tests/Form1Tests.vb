' Each test drives a shown Form1 the way a user does: it fills the boxes, picks the scale by its
' place in the list and clicks the button.
Public Class Form1Tests

    ''' <summary>
    ''' Show raises Load, which selects item 6, "1:1万", in both scale lists before any test reads
    ''' them.
    ''' </summary>
    Private Shared Function ShownForm() As tfh3.Form1
        Dim f As New tfh3.Form1()
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Button1 reads ComboBox1.Text, so the index picks the scale by its place in the list, with 0
    ''' for 1:100万 and 9 for 1:1000.
    ''' </summary>
    Private Shared Function Tab1(f As tfh3.Form1, lat As String, lon As String, scale As Integer) As String
        f.TextBox1.Text = lat
        f.TextBox2.Text = lon
        f.ComboBox1.SelectedIndex = scale
        f.Button1.PerformClick()
        Return f.TextBox3.Text
    End Function

    ''' <summary>
    ''' Assigning TextBox4 runs its TextChanged handler, which upper-cases the sheet number before
    ''' Button2 reads it.
    ''' </summary>
    Private Shared Function Tab2(f As tfh3.Form1, sheet As String) As String
        f.TabControl1.SelectedIndex = 1
        f.TextBox4.Text = sheet
        f.Button2.PerformClick()
        Return f.txtweidu.Text & " " & f.txtjingdu.Text
    End Function

    ''' <summary>
    ''' Grid rows are joined with " / " and the cells in a row with spaces, north row first.
    ''' </summary>
    Private Shared Function Tab3(f As tfh3.Form1, sheet As String, scale As Integer) As String
        f.TabControl1.SelectedIndex = 2
        f.TextBox5.Text = sheet
        f.ComboBox2.SelectedIndex = scale
        f.Button3.PerformClick()
        Dim rows As New List(Of String)
        For Each row As DataGridViewRow In f.DataGridView1.Rows
            rows.Add(String.Join(" ", row.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value)))
        Next
        Return String.Join(" / ", rows)
    End Function

    ' Runs a click while a timer closes the message box that a wrong input brings up, and tells
    ' whether one came.
    Private Shared Function MessageShown(click As Action) As Boolean
        Dim shown As Boolean = False
        ' click() returns only once the message box closes, so the Tick is what ends it, closing
        ' every open form that is not a Form1.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(o) Not TypeOf o Is tfh3.Form1).ToList()
                                       shown = True
                                       box.Close()
                                   Next
                               End Sub
            t.Start()
            click()
        End Using
        Return shown
    End Function

    <Fact>
    Public Sub StartShowsFourTabsAndSelects1To10000()
        Using f = ShownForm()
            Assert.Equal(4, f.TabControl1.TabPages.Count)
            Assert.Equal(11, f.ComboBox1.Items.Count)
            Assert.Equal("1:1万", f.ComboBox1.Text)
            Assert.Equal("1:1万", f.ComboBox2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Tab1GivesTheSheetNumber()
        Using f = ShownForm()
            Assert.Equal("J50D001005", Tab1(f, "39°54′30″", "116°28′25″", 3))
            Assert.Equal("J50", Tab1(f, "39°54′30″", "116°28′25″", 0))
            ' At 1:1000 the latitude rest is 3.908333 × 288 = 1125.6, so the row is 1152 - 1125 =
            ' 27; the longitude rest is 2.473611 × 192 = 474.9, so the column is 475.
            Assert.Equal("J50J00270475", Tab1(f, "39°54′30″", "116°28′25″", 9))
            Assert.Equal("L52D007002", Tab1(f, "45°45′0″", "126°38′0″", 3))
        End Using
    End Sub

    <Fact>
    Public Sub Tab2GivesTheSouthWestCorner()
        Using f = ShownForm()
            Assert.Equal("39°40′0″ 114°0′0″", Tab2(f, "j50d001001"))
            Assert.Equal("J50D001001", f.TextBox4.Text)
            ' The latitude is 36 + 1151/288 = 39.996528 degrees, or 143987.5 seconds, and the half
            ' second is kept.
            Assert.Equal("39°59′47.5″ 114°0′0″", Tab2(f, "J50J00010001"))
            ' A three-character number is read as scale A, so the corner is the south-west corner
            ' of the 4° by 6° sheet.
            Assert.Equal("36°0′0″ 114°0′0″", Tab2(f, "J50"))
            Assert.Equal("45°40′0″ 126°30′0″", Tab2(f, "L52D007002"))
            Assert.True(MessageShown(Sub() Tab2(f, "")))
            Assert.True(MessageShown(Sub() Tab2(f, "X50D001001")))
            ' Both refused inputs left the outputs from the L52D007002 call.
            Assert.Equal("45°40′0″ 126°30′0″", f.txtweidu.Text & " " & f.txtjingdu.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Tab3TypingSetsTheScaleAndTheOptions()
        Using f = ShownForm()
            f.TabControl1.SelectedIndex = 2
            f.TextBox5.Text = "j50e"
            Assert.Equal("J50E", f.TextBox5.Text)
            Assert.Equal("1:5万", f.ComboBox2.Text)
            Assert.True(f.Radbtda.Checked)
            Assert.Equal("提示：当前图幅号的比例尺为1:5万", f.Label8.Text)
            ' K hides the larger-scale option and checks the smaller-scale one.
            f.TextBox5.Text = "j50k"
            Assert.False(f.Radbtda.Visible)
            Assert.True(f.Radbtxiao.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Tab3ListsTheSheetsAtTheChosenScale()
        Using f = ShownForm()
            Assert.Equal("J50E005009 J50E005010 / J50E006009 J50E006010", Tab3(f, "J50D003005", 4))
            Assert.Equal("J50J00010001 J50J00010002 / J50J00020001 J50J00020002", Tab3(f, "J50I001001", 9))
            Assert.Equal("J50B001001 J50B001002 / J50B002001 J50B002002", Tab3(f, "J50", 1))
            ' Setting the text here lets TextChanged check Radbtda first, so the next line can
            ' switch to Radbtxiao before Tab3 assigns the same text again.
            f.TextBox5.Text = "J50E006010"
            f.Radbtxiao.Checked = True
            ' From E up to D, n = 24 / 12 = 2, so row Int(5 / 2) + 1 = 3 and column Int(9 / 2) + 1
            ' = 5.
            Assert.Equal("J50D003005", Tab3(f, "J50E006010", 3))
            Assert.Equal("J50", Tab3(f, "J50E006010", 0))
        End Using
    End Sub
End Class
