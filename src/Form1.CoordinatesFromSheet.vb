' Converts a map sheet number typed into TextBox4 into the latitude and longitude of the sheet's
' south-west corner when Button2 is clicked, and writes them as degrees, minutes and seconds into
' txtweidu and txtjingdu. rx3 checks the input's shape first, then its length picks a branch: 3
' characters for a 1:100万 sheet, 10 for scale letters B to I, 12 for J and K. Each branch
' validates its parts, then splits the string, looks up the sheet height and width in degrees for
' the scale letter, and adds the offsets in arcseconds. A failed check shows a message box and
' returns before either output box is written.
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sole input of Button2_Click, read once into S5 for validation and again into S1 for the
    ''' calculation.
    ''' </summary>
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Row letters in order, so Array.IndexOf plus one turns a letter into a 1-based band
        ' number (A = 1, J = 10, V = 22).
        Dim Zi() As String = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V"}
        Dim rx1 As New Regex("^[A-V]")
        Dim rx3 As New Regex("^.[0-9]{2}(.[0-9]*)?$")
        ' rx2 admits the scale letters of 10-character numbers and rx4 those of 12-character
        ' numbers.
        Dim rx2 As New Regex("^[B-I]")
        Dim rx4 As New Regex("^[J-K]")
        Dim S1 As String
        Dim result1 As Integer
        Dim T1, T3, T5 As String
        Dim T2 As Integer
        Dim X1, X2 As Integer
        Dim dimensionX1, dimensionY1 As Double
        Dim result2, x As Double
        Dim y As Integer
        Dim S5 As String
        S5 = TextBox4.Text
        ' Layout is a row letter, a two-digit column number and a scale letter, then row and
        ' column numbers of three digits each (ten characters) or four digits each (twelve). A
        ' 1:100万 number has three characters and no scale letter, so Mid leaves T3 empty there.
        ' The slices below need three characters, and those that go into an Integer must be digits.
        If rx3.IsMatch(S5) = False Then
            MsgBox("图幅号输入有误，请重新输入")
            Exit Sub
        End If
        T1 = S5.Substring(0, 1)
        T2 = S5.Substring(1, 2)
        T3 = Mid(S5, 4, 1)
        ' Only lengths 3, 10 and 12 are handled; rx3 also passes other lengths such as 5, and
        ' those fall to Case Else.
        Select Case Len(S5)
            Case 3
                ' And is not short-circuiting, so both tests always run; T2 is already an Integer
                ' here, so the comparison is numeric.
                If Not (rx1.IsMatch(T1) And T2 < 61) Then
                    MsgBox("图幅号输入错误")
                    Exit Sub
                End If

                ' A 1:100万 sheet is scale letter A with row 1 and column 1.
                S1 = TextBox4.Text & "A001001"
                T5 = S1.Substring(3, 1)
                ' T5 is always "A" in this branch, so only Case Else runs, and it gives X1 = 1 and
                ' X2 = 1.
                Select Case T5
                    Case "J", "K"
                        result1 = Array.IndexOf(Zi, S1.Substring(0, 1)) + 1
                        y = S1.Substring(1, 2)
                        X1 = S1.Substring(4, 4)
                        X2 = S1.Substring(8, 4)
                    Case Else
                        result1 = Array.IndexOf(Zi, S1.Substring(0, 1)) + 1
                        y = S1.Substring(1, 2)
                        X1 = S1.Substring(4, 3)
                        X2 = S1.Substring(7, 3)
                End Select

                Select Case T5
                    Case "A"
                        dimensionX1 = 4
                        dimensionY1 = 5
                    Case "B"
                        dimensionX1 = 2
                        dimensionY1 = 3
                    Case "C"
                        dimensionX1 = 1
                        dimensionY1 = 3 / 2
                    Case "D"
                        dimensionX1 = 1 / 3
                        dimensionY1 = 1 / 2
                    Case "E"
                        dimensionX1 = 1 / 6
                        dimensionY1 = 1 / 4
                    Case "F"
                        dimensionX1 = 1 / 12
                        dimensionY1 = 1 / 8
                    Case "G"
                        dimensionX1 = 1 / 24
                        dimensionY1 = 1 / 16
                    Case "H"
                        dimensionX1 = 1 / 48
                        dimensionY1 = 1 / 32
                    Case "I"
                        dimensionX1 = 1 / 144
                        dimensionY1 = 1 / 96
                    Case "J"
                        dimensionX1 = 1 / 288
                        dimensionY1 = 1 / 192
                    Case "K"
                        dimensionX1 = 1 / 576
                        dimensionY1 = 1 / 384
                End Select
                ' Arcseconds of the sheet's south edge: the band's south edge (result1 - 1) * 4
                ' plus the rows below it, since row 1 is the northernmost. With X1 = 1 and
                ' dimensionX1 = 4, the row term is (1 - 1) * 4 = 0, so J gives (10 - 1) * 4 = 36°.
                result2 = (((result1 - 1) * 4) + (4 / dimensionX1 - X1) * dimensionX1) * 3600
                ' Arcseconds of the west edge: column y's west edge is (y - 31) * 6 degrees, e.g.
                ' 50 gives 114°. X2 = 1 makes the width term zero, so dimensionY1 has no effect in
                ' this branch.
                x = (((y - 31) * 6) + ((X2 - 1) * dimensionY1)) * 3600
                ' Int of seconds / 3600 gives degrees and the remainder / 60 gives minutes; Mod on
                ' a Double keeps any fraction in the seconds part.
                txtweidu.Text = Int(result2 / 3600) & "°" & Int((result2 Mod 3600) / 60) & "′" & result2 Mod 60 & "″"
                txtjingdu.Text = Int(x / 3600) & "°" & Int((x Mod 3600) / 60) & "′" & x Mod 60 & "″"
            ' Example: J50D012001 has scale D with 12 rows and 12 columns, and sequence row 12,
            ' column 1.
            Case 10
                Dim sheetsPerSide As Integer
                Select Case T3
                    Case "B"
                        sheetsPerSide = 2
                    Case "C"
                        sheetsPerSide = 4
                    Case "D"
                        sheetsPerSide = 12
                    Case "E"
                        sheetsPerSide = 24
                    Case "F"
                        sheetsPerSide = 48
                    Case "G"
                        sheetsPerSide = 96
                    Case "H"
                        sheetsPerSide = 192
                    Case "I"
                        sheetsPerSide = 576
                    Case Else
                        MsgBox("图幅号输入有误，请重新输入")
                        Exit Sub
                End Select

                ' rx3 guarantees that characters 5 to 10 are digits, so these conversions cannot
                ' fail.
                X1 = S5.Substring(4, 3)
                X2 = S5.Substring(7, 3)

                ' Every part must hold: a row letter A to V, a column number under 61, a scale letter
                ' B to I, and both sequence numbers no greater than sheetsPerSide.
                If rx1.IsMatch(T1) = False Or T2 >= 61 Or rx2.IsMatch(T3) = False Or X1 > sheetsPerSide Or X2 > sheetsPerSide Then
                    MsgBox("图幅号输入错误")
                    Exit Sub
                End If

                ' S1 holds the same text as S5, so T5 equals T3 and the slices below repeat the
                ' values of X1 and X2 already checked.
                S1 = TextBox4.Text
                T5 = S1.Substring(3, 1)
                Select Case T5
                    Case "J", "K"
                        result1 = Array.IndexOf(Zi, S1.Substring(0, 1)) + 1
                        y = S1.Substring(1, 2)
                        X1 = S1.Substring(4, 4)
                        X2 = S1.Substring(8, 4)
                    Case Else
                        result1 = Array.IndexOf(Zi, S1.Substring(0, 1)) + 1
                        y = S1.Substring(1, 2)
                        X1 = S1.Substring(4, 3)
                        X2 = S1.Substring(7, 3)
                End Select

                ' Sheet height and width in degrees for each scale letter. 4 / dimensionX1 is the
                ' row count used below, and it equals sheetsPerSide checked above, e.g. I: 4 /
                ' (1/144) = 576.
                Select Case T5
                    Case "A"
                        dimensionX1 = 4
                        dimensionY1 = 5
                    Case "B"
                        dimensionX1 = 2
                        dimensionY1 = 3
                    Case "C"
                        dimensionX1 = 1
                        dimensionY1 = 3 / 2
                    Case "D"
                        dimensionX1 = 1 / 3
                        dimensionY1 = 1 / 2
                    Case "E"
                        dimensionX1 = 1 / 6
                        dimensionY1 = 1 / 4
                    Case "F"
                        dimensionX1 = 1 / 12
                        dimensionY1 = 1 / 8
                    Case "G"
                        dimensionX1 = 1 / 24
                        dimensionY1 = 1 / 16
                    Case "H"
                        dimensionX1 = 1 / 48
                        dimensionY1 = 1 / 32
                    Case "I"
                        dimensionX1 = 1 / 144
                        dimensionY1 = 1 / 96
                    Case "J"
                        dimensionX1 = 1 / 288
                        dimensionY1 = 1 / 192
                    Case "K"
                        dimensionX1 = 1 / 576
                        dimensionY1 = 1 / 384
                End Select
                ' For J50D012001: (9 * 4 + (12 - 12) * (1/3)) * 3600 = 129600, i.e. 36°0′0″; for
                ' row 1 instead, 36 + 11 / 3 degrees gives 142800, shown as 39°40′0″.
                result2 = (((result1 - 1) * 4) + (4 / dimensionX1 - X1) * dimensionX1) * 3600
                ' Each column step adds one sheet width; 6 / dimensionY1 equals sheetsPerSide for
                ' every letter from B to K, e.g. D: 6 / (1/2) = 12.
                x = (((y - 31) * 6) + ((X2 - 1) * dimensionY1)) * 3600
                txtweidu.Text = Int(result2 / 3600) & "°" & Int((result2 Mod 3600) / 60) & "′" & result2 Mod 60 & "″"
                txtjingdu.Text = Int(x / 3600) & "°" & Int((x Mod 3600) / 60) & "′" & x Mod 60 & "″"
            ' Example: J50J0011152 is invalid by length; a valid J number such as J50J00011152 has
            ' four-digit row and column parts, each allowing up to 1152.
            Case 12
                Dim sheetsPerSide As Integer
                Select Case T3
                    Case "J"
                        sheetsPerSide = 1152
                    Case "K"
                        sheetsPerSide = 2304
                    Case Else
                        MsgBox("图幅号输入有误，请重新输入")
                        Exit Sub
                End Select

                ' The four-digit slices start at the same offset, 4, as the three-digit ones, and
                ' end at the twelfth character.
                X1 = S5.Substring(4, 4)
                X2 = S5.Substring(8, 4)

                ' Same rule as the 10-character branch, with rx4 limiting the scale letter to J or
                ' K.
                If rx1.IsMatch(T1) = False Or T2 >= 61 Or rx4.IsMatch(T3) = False Or X1 > sheetsPerSide Or X2 > sheetsPerSide Then
                    MsgBox("图幅号输入错误")
                    Exit Sub
                End If

                S1 = TextBox4.Text
                T5 = S1.Substring(3, 1)
                Select Case T5
                    Case "J", "K"
                        result1 = Array.IndexOf(Zi, S1.Substring(0, 1)) + 1
                        y = S1.Substring(1, 2)
                        X1 = S1.Substring(4, 4)
                        X2 = S1.Substring(8, 4)
                    Case Else
                        result1 = Array.IndexOf(Zi, S1.Substring(0, 1)) + 1
                        y = S1.Substring(1, 2)
                        X1 = S1.Substring(4, 3)
                        X2 = S1.Substring(7, 3)
                End Select

                Select Case T5
                    Case "A"
                        dimensionX1 = 4
                        dimensionY1 = 5
                    Case "B"
                        dimensionX1 = 2
                        dimensionY1 = 3
                    Case "C"
                        dimensionX1 = 1
                        dimensionY1 = 3 / 2
                    Case "D"
                        dimensionX1 = 1 / 3
                        dimensionY1 = 1 / 2
                    Case "E"
                        dimensionX1 = 1 / 6
                        dimensionY1 = 1 / 4
                    Case "F"
                        dimensionX1 = 1 / 12
                        dimensionY1 = 1 / 8
                    Case "G"
                        dimensionX1 = 1 / 24
                        dimensionY1 = 1 / 16
                    Case "H"
                        dimensionX1 = 1 / 48
                        dimensionY1 = 1 / 32
                    Case "I"
                        dimensionX1 = 1 / 144
                        dimensionY1 = 1 / 96
                    Case "J"
                        dimensionX1 = 1 / 288
                        dimensionY1 = 1 / 192
                    Case "K"
                        dimensionX1 = 1 / 576
                        dimensionY1 = 1 / 384
                End Select
                ' For scale J, row 1152 gives (1152 - 1152) * (1/288) = 0, so the southernmost row
                ' shares the band's south edge, e.g. 36° for row letter J.
                result2 = (((result1 - 1) * 4) + (4 / dimensionX1 - X1) * dimensionX1) * 3600
                ' Column 1 gives zero offset; column 1152 adds 1151 / 192 degrees, just under the
                ' 6° band width.
                x = (((y - 31) * 6) + ((X2 - 1) * dimensionY1)) * 3600
                txtweidu.Text = Int(result2 / 3600) & "°" & Int((result2 Mod 3600) / 60) & "′" & result2 Mod 60 & "″"
                txtjingdu.Text = Int(x / 3600) & "°" & Int((x Mod 3600) / 60) & "′" & x Mod 60 & "″"
            ' Reached for every length other than 3, 10 or 12 that still passed rx3.
            Case Else
                MsgBox("图幅号输入有误，请重新输入")
        End Select

    End Sub
End Class
