' Turns a latitude and longitude typed as degree-minute-second text into a map sheet number at the
' scale chosen in ComboBox1. The click handler reads TextBox1 as latitude and TextBox2 as
' longitude and converts each to decimal degrees. It picks a 4° row letter and a 6° column number
' from them. For scales finer than 1:100万 it appends a scale letter and the row and column of the
' smaller sheet inside that 4° by 6° cell, then writes the result to TextBox3.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the sheet number from Button1_Click_1. It is overwritten on each click whose scale
    ''' matches a case below.
    ''' </summary>
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' 计算经度分带内的经纬网编号
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Indexed by the 4° latitude row minus one, from A (0° to 4°) to V (84° to 88°).
        Dim JWWBH() As String = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V"}
        Dim y1 As Double, x1 As Double
        Dim y As Integer, x As Integer
        Dim rownum As Integer, x0 As Integer, r0 As Double, c0 As Double

        Dim str1 As String = TextBox1.Text
        Dim str As String = TextBox2.Text
        ' Each text must hold degrees, minutes and seconds marked with °, ′ and ″ in that order. The
        ' splits below need a ° and then a ′, so a text without them is refused with a message.
        If Not (str1 Like "*°*′*" And str Like "*°*′*") Then
            MsgBox("经纬度输入有误，请重新输入")
            Exit Sub
        End If
        Dim str2() As String = Split(str1, "°")
        Dim str3() As String = Split(str2(1), "′")
        Dim str4() As String = Split(str3(1), "″")
        Dim str5() As String = Split(str, "°")
        Dim str6() As String = Split(str5(1), "′")
        Dim str7() As String = Split(str6(1), "″")

        ' Val reads only leading digits, so an empty part or a missing seconds mark counts as 0
        ' instead of failing. For example, 39°54′30″ gives 39 + 0.9 + 0.00833 = 39.9083.
        y1 = Val(str2(0)) + Val(str3(0)) / 60 + Val(str4(0)) / 3600
        x1 = Val(str5(0)) + Val(str6(0)) / 60 + Val(str7(0)) / 3600
        ' Latitude 39.9083 / 4 = 9.98, so Int gives 9, rownum is 10 and JWWBH(9) is J. Longitude
        ' 116°28′15″ = 116.4708, so x0 = Int(19.41) + 31 = 50 and the 1:100万 sheet is J50.
        rownum = Int(y1 / 4) + 1
        x0 = Int(x1 / 6) + 31

        ' Combo text that matches no case leaves TextBox3 holding its previous value.
        Select Case ComboBox1.Text
            Case "1:100万"
                r0 = 4
                c0 = 6
                TextBox3.Text = JWWBH(rownum - 1) & x0
            Case "1:50万"
                r0 = 4 / 2
                c0 = 6 / 2
                Dim str8 As String = "B"
                ' Rows count down from the northern edge of the 4° cell and columns count east
                ' from its western edge, both from 1. At 1:5万 (r0 = 1/6°, c0 = 0.25°), 3.9083 /
                ' (1/6) = 23.45, so y = 24 − 23 = 1. Then 2.4708 / 0.25 = 9.88, so x = 10, giving
                ' J50E001010. Assigning the Double to the Integer y rounds 4/r0 back to a whole
                ' count.
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "000") & Format(x, "000")
            Case "1:25万"
                r0 = 4 / 4
                c0 = 6 / 4
                Dim str8 As String = "C"
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "000") & Format(x, "000")
            Case "1:10万"
                r0 = 4 / 12
                c0 = 6 / 12
                Dim str8 As String = "D"
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "000") & Format(x, "000")
            Case "1:5万"
                r0 = 4 / 24
                c0 = 6 / 24
                Dim str8 As String = "E"
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "000") & Format(x, "000")
            Case "1:2.5万"
                r0 = 4 / 48
                c0 = 6 / 48
                Dim str8 As String = "F"
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "000") & Format(x, "000")
            Case "1:1万"
                r0 = 4 / 96
                c0 = 6 / 96
                Dim str8 As String = "G"
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "000") & Format(x, "000")
            Case "1:5000"
                r0 = 4 / 192
                c0 = 6 / 192
                Dim str8 As String = "H"
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "000") & Format(x, "000")
            Case "1:2000"
                r0 = 4 / 576
                c0 = 6 / 576
                Dim str8 As String = "I"
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "000") & Format(x, "000")
            Case "1:1000"
                r0 = 4 / 1152
                c0 = 6 / 1152
                Dim str8 As String = "J"
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                ' At 1:1000 there are up to 1152 rows and columns, more than three digits can
                ' hold, so this case and 1:500 pad each number to four digits.
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "0000") & Format(x, "0000")
            Case "1:500"
                r0 = 4 / 2304
                c0 = 6 / 2304
                Dim str8 As String = "K"
                y = 4 / r0 - Int((y1 Mod 4) / r0)
                x = 1 + Int((x1 Mod 6) / c0)
                TextBox3.Text = JWWBH(rownum - 1) & x0 & str8 & Format(y, "0000") & Format(x, "0000")
        End Select

    End Sub
End Class
