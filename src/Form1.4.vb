Imports System.Data.OleDb
Imports System.Array

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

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
        e.CellStyle.Font = New Font("宋体", 10)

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
