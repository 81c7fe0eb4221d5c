<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Dim scales() As Object = {"1:100万", "1:50万", "1:25万", "1:10万", "1:5万", "1:2.5万", "1:1万", "1:5000", "1:2000", "1:1000", "1:500"}
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.txtweidu = New System.Windows.Forms.TextBox()
        Me.txtjingdu = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Radbtda = New System.Windows.Forms.RadioButton()
        Me.Radbtxiao = New System.Windows.Forms.RadioButton()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4})
        '
        'TabPage1：经纬度求图幅号
        '
        Me.TabPage1.Text = "经纬度求图幅号"
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Label3, Me.ComboBox1, Me.Button1, Me.TextBox3})
        Me.Label1.Text = "纬度："
        Me.Label1.SetBounds(20, 23, 90, 20)
        Me.TextBox1.SetBounds(120, 20, 200, 21)
        Me.Label2.Text = "经度："
        Me.Label2.SetBounds(20, 58, 90, 20)
        Me.TextBox2.SetBounds(120, 55, 200, 21)
        Me.Label3.Text = "比例尺："
        Me.Label3.SetBounds(20, 93, 90, 20)
        Me.ComboBox1.Items.AddRange(scales)
        Me.ComboBox1.SetBounds(120, 90, 200, 21)
        Me.Button1.Text = "计算图幅号"
        Me.Button1.SetBounds(120, 125, 200, 28)
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.SetBounds(120, 165, 200, 21)
        '
        'TabPage2：图幅号求西南角经纬度
        '
        Me.TabPage2.Text = "图幅号求经纬度"
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.TextBox4, Me.Button2, Me.Label5, Me.txtweidu, Me.Label6, Me.txtjingdu})
        Me.Label4.Text = "图幅号："
        Me.Label4.SetBounds(20, 23, 90, 20)
        Me.TextBox4.SetBounds(120, 20, 200, 21)
        Me.Button2.Text = "计算西南角经纬度"
        Me.Button2.SetBounds(120, 55, 200, 28)
        Me.Label5.Text = "西南角纬度："
        Me.Label5.SetBounds(20, 98, 90, 20)
        Me.txtweidu.ReadOnly = True
        Me.txtweidu.SetBounds(120, 95, 200, 21)
        Me.Label6.Text = "西南角经度："
        Me.Label6.SetBounds(20, 133, 90, 20)
        Me.txtjingdu.ReadOnly = True
        Me.txtjingdu.SetBounds(120, 130, 200, 21)
        '
        'TabPage3：求其他比例尺的图幅号
        '
        Me.TabPage3.Text = "比例尺换算"
        Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label7, Me.TextBox5, Me.Label10, Me.ComboBox2, Me.GroupBox1, Me.Label8, Me.Button3, Me.DataGridView1})
        Me.Label7.Text = "图幅号："
        Me.Label7.SetBounds(20, 23, 90, 20)
        Me.TextBox5.SetBounds(120, 20, 200, 21)
        Me.Label10.Text = "目标比例尺："
        Me.Label10.SetBounds(20, 58, 90, 20)
        Me.ComboBox2.Items.AddRange(scales)
        Me.ComboBox2.SetBounds(120, 55, 200, 21)
        Me.GroupBox1.Text = "查询方向"
        Me.GroupBox1.SetBounds(340, 10, 150, 80)
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Radbtda, Me.Radbtxiao})
        Me.Radbtda.Text = "更大比例尺"
        Me.Radbtda.Checked = True
        Me.Radbtda.SetBounds(15, 22, 120, 20)
        Me.Radbtxiao.Text = "更小比例尺"
        Me.Radbtxiao.SetBounds(15, 48, 120, 20)
        Me.Label8.Text = "提示：输入图幅号后自动识别其比例尺"
        Me.Label8.SetBounds(20, 95, 470, 20)
        Me.Button3.Text = "查询图幅号"
        Me.Button3.SetBounds(120, 120, 200, 28)
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SetBounds(10, 160, 480, 200)
        '
        'TabPage4：使用说明
        '
        Me.TabPage4.Text = "使用说明"
        Me.TabPage4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label9, Me.Label11, Me.Label12})
        Me.Label9.Text = "经纬度按度、分、秒输入，如纬度 39°54′30″，经度 116°28′25″。"
        Me.Label9.SetBounds(20, 20, 470, 40)
        Me.Label11.Text = "图幅号：1:100万如 J50；1:50万至1:2000如 J50D001001（行号、列号各三位）；1:1000和1:500如 J50J00010001（各四位）。"
        Me.Label11.SetBounds(20, 70, 470, 60)
        Me.Label12.Text = "第三页输入图幅号后，选目标比例尺和大、小比例尺，点击查询即列出所含或所在的图幅。"
        Me.Label12.SetBounds(20, 140, 470, 40)
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(510, 400)
        Me.Controls.Add(Me.TabControl1)
        Me.Text = "地形图图幅号计算"
        Me.ResumeLayout(False)
    End Sub
End Class
