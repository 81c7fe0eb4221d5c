' Converts a latitude and longitude typed as degree-minute-second text into a map sheet code for
' the scale chosen in ComboBox1. Button1_Click turns both texts into decimal degrees and finds the
' 4° by 6° million-scale sheet as a row letter plus a column number. For the smaller sheets it
' then appends a scale letter and the sheet's row and column inside that million-scale sheet. A
' scale text that matches no case leaves the code string empty.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its Text must exactly equal one of the Case labels in Button1_Click, such as "1:50万", for
    ''' any code to be built.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtjingdu As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtweidu As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Radbtxiao As System.Windows.Forms.RadioButton
    Friend WithEvents Radbtda As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim a1 As String = TextBox1.Text
        Dim a2 As String = TextBox2.Text
        Dim dms1, dms2 As Double
        ' Each text must contain °, then ′, then ″ in that order; with no ° the index (1) on the
        ' split result throws. Val reads leading digits and gives 0 for an empty part. For
        ' example, "39°54′30″" gives 39 + 54/60 + 30/3600 = 39.9083.
        dms1 = Val(Split(a1, "°")(0)) + Val(Split(Split(a1, "°")(1), "′")(0)) / 60 + Val(Split(Split(Split(a1, "°")(1), "′")(1), "″")(0)) / 3600
        dms2 = Val(Split(a2, "°")(0)) + Val(Split(Split(a2, "°")(1), "′")(0)) / 60 + Val(Split(Split(Split(a2, "°")(1), "′")(1), "″")(0)) / 3600
        Dim jl() As String = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V"}
        Dim x, y As Integer
        ' The row letter comes from 4° latitude bands counted up from 0°: 39.9083/4 = 9.98 → 9 + 1
        ' = 10 → jl(9) "J". jl runs from A (0° to 4°) to V (84° to 88°).
        x = Int(dms1 / 4) + 1
        ' Columns are 6° longitude zones, offset so that 0° to 6° is column 31: 116.4 / 6 = 19.4 →
        ' 19 + 31 = 50.
        y = Int(dms2 / 6) + 31
        Dim j, w As Double
        Dim dms5, dms6 As String
        Dim dms11, dms22 As Integer
        ' In each case j is the sheet height in degrees of latitude and w its width in degrees of
        ' longitude; both divide the 4° by 6° sheet evenly.
        Select Case ComboBox1.Text
            Case "1:100万"
                j = 4
                w = 6
                ' The million-scale code is only the row letter and column number, for example
                ' J50.
                dms6 = jl(x - 1) & y
            Case "1:50万"
                j = 2
                w = 3
                dms5 = "B"
                ' Rows are numbered from the north edge: (lat Mod 4) / j counts bands up from the
                ' south, and subtracting that from the 4/j total flips the count so the top row is
                ' 1. With 39.9083 and j = 2, Int(1.95) = 1 and 2 − 1 = 1. With 116.4, 2.4 / 3 → 0
                ' + 1 = 1, so the code is J50B001001.
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "000") & Format(dms22, "000")
            Case "1:25万"
                j = 1
                w = 1.5
                dms5 = "C"
                ' With j = 1 and w = 1.5 the same point gives row 4 − 3 = 1 and column 1 +
                ' Int(1.6) = 2, so the code is J50C001002.
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "000") & Format(dms22, "000")

            Case "1:10万"
                j = 1 / 3
                w = 1 / 2
                dms5 = "D"
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "000") & Format(dms22, "000")
            Case "1:5万"
                j = 1 / 6
                w = 1 / 4
                dms5 = "E"
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "000") & Format(dms22, "000")
            Case "1:2.5万"
                j = 1 / 12
                w = 1 / 8
                dms5 = "F"
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "000") & Format(dms22, "000")
            Case "1:1万"
                j = 1 / 24
                w = 1 / 16
                dms5 = "G"
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "000") & Format(dms22, "000")
            Case "1:5000"
                j = 1 / 48
                w = 1 / 32
                dms5 = "H"
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "000") & Format(dms22, "000")
            Case "1:2000"
                j = 1 / 144
                w = 1 / 96
                dms5 = "I"
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "000") & Format(dms22, "000")
            Case "1:1000"
                j = 1 / 288
                w = 1 / 192
                dms5 = "J"
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                ' Four digits are used here because 4 × 288 and 6 × 192 both give 1152 rows and
                ' columns. For 1:2000 the counts are 576, which still fit in the three digits used
                ' above.
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "0000") & Format(dms22, "0000")
            Case "1:500"
                j = 1 / 576
                w = 1 / 384
                dms5 = "K"
                dms11 = 4 / j - Int((dms1 Mod 4) / j)
                dms22 = 1 + Int((dms2 Mod 6) / w)
                dms6 = jl(x - 1) & y & dms5 & Format(dms11, "0000") & Format(dms22, "0000")
        End Select
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
End Class
