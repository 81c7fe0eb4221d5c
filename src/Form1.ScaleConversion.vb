Imports System.Data.OleDb
Imports System.Array

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' One font serves every cell that DataGridView1_CellFormatting styles.
    Private ReadOnly cellFont As New Font("宋体", 10)

    ' Scale letters from 1:100万 (A) to 1:500 (K), in the order of ComboBox2's items.
    Private Const ScaleLetters As String = "ABCDEFGHIJK"

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

    End Sub

    Private Sub TextBox5_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyUp

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        ' Both options are shown again on every change. Only "A" then hides Radbtxiao and only "K"
        ' hides Radbtda, so a later letter never leaves one hidden.
        Radbtxiao.Visible = True
        Radbtda.Visible = True
        ' Assigning Text moves the caret to the start, so its position is saved here and restored
        ' after upper-casing to keep typing in place.
        Dim caretPos As Integer = TextBox5.SelectionStart
        TextBox5.Text = UCase(TextBox5.Text)
        TextBox5.SelectionStart = caretPos

        If Len(TextBox5.Text) > 3 Then

            ' The cases match upper-case letters only; this works because the text was upper-cased
            ' above. Index 3 is the fourth character, so "ABCD" selects case "D".
            Select Case TextBox5.Text.Substring(3, 1)
                Case "A"
                    ComboBox2.Text = "1:100万"
                    Radbtda.Checked = True


                    Radbtxiao.Visible = False
                    Label8.Text = "提示：当前图幅号的比例尺为1:100万"

                Case "B"
                    ComboBox2.Text = "1:50万"
                    Radbtda.Checked = True

                    Label8.Text = "提示：当前图幅号的比例尺为1:50万"
                Case "C"
                    ComboBox2.Text = "1:25万"
                    Radbtda.Checked = True

                    Label8.Text = "提示：当前图幅号的比例尺为1:25万"
                Case "D"
                    ComboBox2.Text = "1:10万"
                    Radbtda.Checked = True

                    Label8.Text = "提示：当前图幅号的比例尺为1:10万"
                Case "E"
                    ComboBox2.Text = "1:5万"
                    Radbtda.Checked = True

                    Label8.Text = "提示：当前图幅号的比例尺为1:5万"
                Case "F"
                    ComboBox2.Text = "1:2.5万"
                    Radbtda.Checked = True

                    Label8.Text = "提示：当前图幅号的比例尺为1:2.5万"
                Case "G"
                    ComboBox2.Text = "1:1万"
                    Radbtda.Checked = True

                    Label8.Text = "提示：当前图幅号的比例尺为1:1万"
                Case "H"
                    ComboBox2.Text = "1:5000"
                    Radbtda.Checked = True

                    Label8.Text = "提示：当前图幅号的比例尺为1:5000"
                Case "I"
                    ComboBox2.Text = "1:2000"
                    Radbtda.Checked = True

                    Label8.Text = "提示：当前图幅号的比例尺为1:2000"
                Case "J"
                    ComboBox2.Text = "1:1000"
                    Radbtda.Checked = True


                    Label8.Text = "提示：当前图幅号的比例尺为1:1000"
                Case "K"
                    ComboBox2.Text = "1:500"
                    Radbtxiao.Checked = True
                    Radbtda.Visible = False

                    Label8.Text = "提示：当前图幅号的比例尺为1:500"
                ' Any other fourth character leaves the scale, the checked option and the hint as
                ' they were.
                Case Else

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Lists in DataGridView1 the sheets of ComboBox2's scale that lie in the typed sheet (Radbtda) or
    ''' the one sheet that holds it (Radbtxiao).
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Sheets along each side of the 1:100万 sheet for scale letters A to K, which are ComboBox2's
        ' items in order.
        Dim sheetsPerSide() As Integer = {1, 2, 4, 12, 24, 48, 96, 192, 576, 1152, 2304}
        Dim S As String = TextBox5.Text
        Dim T3 As String
        Dim R, C, n, i, j As Integer
        ' Read as Button2 reads TextBox4; a 1:100万 sheet is scale letter A with row 1 and column 1.
        Select Case Len(S)
            Case 3
                T3 = "A"
                R = 1
                C = 1
            Case 10
                T3 = S.Substring(3, 1)
                R = S.Substring(4, 3)
                C = S.Substring(7, 3)
            Case 12
                T3 = S.Substring(3, 1)
                R = S.Substring(4, 4)
                C = S.Substring(8, 4)
            Case Else
                T3 = ""
        End Select
        Dim fromScale As Integer = ScaleLetters.IndexOf(T3)
        Dim toScale As Integer = ComboBox2.Items.IndexOf(ComboBox2.Text)
        If T3 = "" Or fromScale < 0 Then
            MsgBox("图幅号输入有误，请重新输入")
            Exit Sub
        End If
        ' A scale text that matches no item leaves the grid as it was.
        If toScale < 0 Then Exit Sub
        If (Radbtda.Checked And toScale < fromScale) Or (Radbtxiao.Checked And toScale > fromScale) Then
            MsgBox("所选比例尺与大、小比例尺的选择不符，请重新选择")
            Exit Sub
        End If

        If Radbtda.Checked Then
            ' n × n sheets laid out like the map: north row first, west column first.
            n = sheetsPerSide(toScale) / sheetsPerSide(fromScale)
            DataGridView1.ColumnCount = n
            DataGridView1.RowCount = n
            For i = 0 To n - 1
                For j = 0 To n - 1
                    DataGridView1.Rows(i).Cells(j).Value = SheetNumber(S.Substring(0, 3), toScale, (R - 1) * n + i + 1, (C - 1) * n + j + 1)
                Next
            Next
        Else
            n = sheetsPerSide(fromScale) / sheetsPerSide(toScale)
            DataGridView1.ColumnCount = 1
            DataGridView1.RowCount = 1
            DataGridView1.Rows(0).Cells(0).Value = SheetNumber(S.Substring(0, 3), toScale, Int((R - 1) / n) + 1, Int((C - 1) / n) + 1)
        End If
    End Sub

    ''' <summary>
    ''' Writes a sheet number as Button1_Click_1 does: row letter and column, then scale letter, row and
    ''' column with three digits, or four for J and K; at 1:100万 (index 0) the row letter and column alone.
    ''' </summary>
    Private Function SheetNumber(ByVal rowColumn As String, ByVal scaleIndex As Integer, ByVal row As Integer, ByVal column As Integer) As String
        Dim digits As String = "000"
        If scaleIndex = 0 Then Return rowColumn
        If scaleIndex >= 9 Then digits = "0000"
        Return rowColumn & ScaleLetters.Substring(scaleIndex, 1) & Format(row, digits) & Format(column, digits)
    End Function

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' Same caret handling as TextBox5: save, upper-case, restore.
        Dim caretPos As Integer = TextBox4.SelectionStart
        TextBox4.Text = UCase(TextBox4.Text)
        TextBox4.SelectionStart = caretPos
    End Sub

    Private Sub DataGridView1_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        e.CellStyle.ForeColor = Color.Red
        e.CellStyle.BackColor = Color.LightYellow
        e.CellStyle.Font = cellFont

        e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' This header style runs again for every formatted cell, though it only needs setting
        ' once.
        Me.DataGridView1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Index 6 needs at least seven items in each combo box, or the assignment throws.
        ComboBox1.SelectedIndex = 6
        ComboBox2.SelectedIndex = 6
    End Sub
End Class
