<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.email = New System.Windows.Forms.TextBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.keyid = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.key = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.fjr = New System.Windows.Forms.TextBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.ListView4 = New System.Windows.Forms.ListView()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.ListView5 = New System.Windows.Forms.ListView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        With Me.Panel1
            .Name = "Panel1"
            .Location = New Point(0, 0)
            .Size = New Size(900, 30)
            .BackColor = Color.FromArgb(47, 111, 179)
        End With
        Me.Controls.Add(Me.Panel1)
        With Me.Label14
            .Name = "Label14"
            .Location = New Point(10, 8)
            .Size = New Size(600, 16)
            .ForeColor = Color.White
        End With
        Me.Panel1.Controls.Add(Me.Label14)
        With Me.PictureBox2
            .Name = "PictureBox2"
            .Location = New Point(840, 0)
            .Size = New Size(30, 30)
            .Image = My.Resources.zuixiao
            AddHandler .Click, AddressOf Me.PictureBox2_Click
            AddHandler .MouseEnter, AddressOf Me.PictureBox2_MouseEnter
            AddHandler .MouseLeave, AddressOf Me.PictureBox2_MouseLeave
        End With
        Me.Panel1.Controls.Add(Me.PictureBox2)
        With Me.PictureBox3
            .Name = "PictureBox3"
            .Location = New Point(870, 0)
            .Size = New Size(30, 30)
            .Image = My.Resources.guanbi
            AddHandler .Click, AddressOf Me.PictureBox3_Click
            AddHandler .MouseEnter, AddressOf Me.PictureBox3_MouseEnter
            AddHandler .MouseLeave, AddressOf Me.PictureBox3_MouseLeave
        End With
        Me.Panel1.Controls.Add(Me.PictureBox3)
        With Me.PictureBox4
            .Name = "PictureBox4"
            .Location = New Point(0, 32)
            .Size = New Size(120, 40)
            .Image = My.Resources._01
            AddHandler .Click, AddressOf Me.PictureBox4_Click
            AddHandler .MouseEnter, AddressOf Me.PictureBox4_MouseEnter
            AddHandler .MouseLeave, AddressOf Me.PictureBox4_MouseLeave
        End With
        Me.Controls.Add(Me.PictureBox4)
        With Me.PictureBox5
            .Name = "PictureBox5"
            .Location = New Point(120, 32)
            .Size = New Size(120, 40)
            .Image = My.Resources._02_2
            AddHandler .Click, AddressOf Me.PictureBox5_Click
            AddHandler .MouseEnter, AddressOf Me.PictureBox5_MouseEnter
            AddHandler .MouseLeave, AddressOf Me.PictureBox5_MouseLeave
        End With
        Me.Controls.Add(Me.PictureBox5)
        With Me.PictureBox6
            .Name = "PictureBox6"
            .Location = New Point(240, 32)
            .Size = New Size(120, 40)
            .Image = My.Resources._03_2
            AddHandler .Click, AddressOf Me.PictureBox6_Click
            AddHandler .MouseEnter, AddressOf Me.PictureBox6_MouseEnter
            AddHandler .MouseLeave, AddressOf Me.PictureBox6_MouseLeave
        End With
        Me.Controls.Add(Me.PictureBox6)
        With Me.PictureBox7
            .Name = "PictureBox7"
            .Location = New Point(360, 32)
            .Size = New Size(120, 40)
            .Image = My.Resources._04_2
            AddHandler .Click, AddressOf Me.PictureBox7_Click
            AddHandler .MouseEnter, AddressOf Me.PictureBox7_MouseEnter
            AddHandler .MouseLeave, AddressOf Me.PictureBox7_MouseLeave
        End With
        Me.Controls.Add(Me.PictureBox7)
        With Me.PictureBox8
            .Name = "PictureBox8"
            .Location = New Point(480, 32)
            .Size = New Size(120, 40)
            .Image = My.Resources._05_21
            AddHandler .Click, AddressOf Me.PictureBox8_Click
            AddHandler .MouseEnter, AddressOf Me.PictureBox8_MouseEnter
            AddHandler .MouseLeave, AddressOf Me.PictureBox8_MouseLeave
        End With
        Me.Controls.Add(Me.PictureBox8)
        With Me.Panel2
            .Name = "Panel2"
            .Location = New Point(0, 75)
            .Size = New Size(900, 545)
        End With
        Me.Controls.Add(Me.Panel2)
        With Me.Panel3
            .Name = "Panel3"
            .Location = New Point(0, 75)
            .Size = New Size(900, 545)
            .Visible = False
        End With
        Me.Controls.Add(Me.Panel3)
        With Me.Panel4
            .Name = "Panel4"
            .Location = New Point(0, 75)
            .Size = New Size(900, 545)
            .Visible = False
        End With
        Me.Controls.Add(Me.Panel4)
        With Me.Panel5
            .Name = "Panel5"
            .Location = New Point(0, 75)
            .Size = New Size(900, 545)
            .Visible = False
        End With
        Me.Controls.Add(Me.Panel5)
        With Me.Panel8
            .Name = "Panel8"
            .Location = New Point(0, 75)
            .Size = New Size(900, 545)
            .Visible = False
        End With
        Me.Controls.Add(Me.Panel8)
        With Me.ComboBox1
            .Name = "ComboBox1"
            .Location = New Point(10, 10)
            .Size = New Size(150, 20)
        End With
        Me.Panel2.Controls.Add(Me.ComboBox1)
        With Me.Button16
            .Name = "Button16"
            .Location = New Point(170, 9)
            .Size = New Size(75, 23)
            .Text = "新建分组"
            AddHandler .Click, AddressOf Me.Button16_Click
        End With
        Me.Panel2.Controls.Add(Me.Button16)
        With Me.email
            .Name = "email"
            .Location = New Point(260, 10)
            .Size = New Size(260, 21)
        End With
        Me.Panel2.Controls.Add(Me.email)
        With Me.Button17
            .Name = "Button17"
            .Location = New Point(530, 9)
            .Size = New Size(75, 23)
            .Text = "添加"
            AddHandler .Click, AddressOf Me.Button17_Click
        End With
        Me.Panel2.Controls.Add(Me.Button17)
        With Me.CheckBox1
            .Name = "CheckBox1"
            .Location = New Point(10, 40)
            .Size = New Size(60, 20)
            .Text = "全选"
            AddHandler .Click, AddressOf Me.CheckBox1_Click
        End With
        Me.Panel2.Controls.Add(Me.CheckBox1)
        With Me.Button4
            .Name = "Button4"
            .Location = New Point(90, 38)
            .Size = New Size(75, 23)
            .Text = "刷新"
            AddHandler .Click, AddressOf Me.Button4_Click_1
        End With
        Me.Panel2.Controls.Add(Me.Button4)
        With Me.Button6
            .Name = "Button6"
            .Location = New Point(170, 38)
            .Size = New Size(75, 23)
            .Text = "删除选中"
            AddHandler .Click, AddressOf Me.Button6_Click
        End With
        Me.Panel2.Controls.Add(Me.Button6)
        With Me.Button3
            .Name = "Button3"
            .Location = New Point(250, 38)
            .Size = New Size(75, 23)
            .Text = "清空"
            AddHandler .Click, AddressOf Me.Button3_Click_1
        End With
        Me.Panel2.Controls.Add(Me.Button3)
        With Me.Button7
            .Name = "Button7"
            .Location = New Point(330, 38)
            .Size = New Size(75, 23)
            .Text = "批量导入"
            AddHandler .Click, AddressOf Me.Button7_Click
        End With
        Me.Panel2.Controls.Add(Me.Button7)
        With Me.Button2
            .Name = "Button2"
            .Location = New Point(410, 38)
            .Size = New Size(90, 23)
            .Text = "导出已发送"
            AddHandler .Click, AddressOf Me.Button2_Click_3
        End With
        Me.Panel2.Controls.Add(Me.Button2)
        With Me.ListView1
            .Name = "ListView1"
            .Location = New Point(10, 70)
            .Size = New Size(880, 465)
        End With
        Me.Panel2.Controls.Add(Me.ListView1)
        With Me.ComboBox3
            .Name = "ComboBox3"
            .Location = New Point(10, 10)
            .Size = New Size(150, 20)
        End With
        Me.Panel3.Controls.Add(Me.ComboBox3)
        With Me.Button9
            .Name = "Button9"
            .Location = New Point(170, 9)
            .Size = New Size(75, 23)
            .Text = "添加模板"
            AddHandler .Click, AddressOf Me.Button9_Click
        End With
        Me.Panel3.Controls.Add(Me.Button9)
        With Me.Button10
            .Name = "Button10"
            .Location = New Point(250, 9)
            .Size = New Size(75, 23)
            .Text = "编辑模板"
            AddHandler .Click, AddressOf Me.Button10_Click
        End With
        Me.Panel3.Controls.Add(Me.Button10)
        With Me.Button8
            .Name = "Button8"
            .Location = New Point(330, 9)
            .Size = New Size(75, 23)
            .Text = "刷新"
            AddHandler .Click, AddressOf Me.Button8_Click
        End With
        Me.Panel3.Controls.Add(Me.Button8)
        With Me.CheckBox2
            .Name = "CheckBox2"
            .Location = New Point(10, 40)
            .Size = New Size(60, 20)
            .Text = "全选"
            AddHandler .Click, AddressOf Me.CheckBox2_Click
        End With
        Me.Panel3.Controls.Add(Me.CheckBox2)
        With Me.Button11
            .Name = "Button11"
            .Location = New Point(90, 38)
            .Size = New Size(75, 23)
            .Text = "删除选中"
            AddHandler .Click, AddressOf Me.Button11_Click
        End With
        Me.Panel3.Controls.Add(Me.Button11)
        With Me.Button12
            .Name = "Button12"
            .Location = New Point(170, 38)
            .Size = New Size(75, 23)
            .Text = "清空"
            AddHandler .Click, AddressOf Me.Button12_Click
        End With
        Me.Panel3.Controls.Add(Me.Button12)
        With Me.ListView2
            .Name = "ListView2"
            .Location = New Point(10, 70)
            .Size = New Size(880, 465)
        End With
        Me.Panel3.Controls.Add(Me.ListView2)
        With Me.Label1
            .Name = "Label1"
            .Location = New Point(10, 13)
            .Size = New Size(45, 16)
            .Text = "KEYID"
        End With
        Me.Panel4.Controls.Add(Me.Label1)
        With Me.keyid
            .Name = "keyid"
            .Location = New Point(55, 10)
            .Size = New Size(150, 21)
        End With
        Me.Panel4.Controls.Add(Me.keyid)
        With Me.Label2
            .Name = "Label2"
            .Location = New Point(215, 13)
            .Size = New Size(35, 16)
            .Text = "KEY"
        End With
        Me.Panel4.Controls.Add(Me.Label2)
        With Me.key
            .Name = "key"
            .Location = New Point(250, 10)
            .Size = New Size(150, 21)
        End With
        Me.Panel4.Controls.Add(Me.key)
        With Me.Label3
            .Name = "Label3"
            .Location = New Point(410, 13)
            .Size = New Size(70, 16)
            .Text = "发件人邮箱"
        End With
        Me.Panel4.Controls.Add(Me.Label3)
        With Me.fjr
            .Name = "fjr"
            .Location = New Point(480, 10)
            .Size = New Size(180, 21)
        End With
        Me.Panel4.Controls.Add(Me.fjr)
        With Me.Button13
            .Name = "Button13"
            .Location = New Point(670, 9)
            .Size = New Size(75, 23)
            .Text = "添加账户"
            AddHandler .Click, AddressOf Me.Button13_Click
        End With
        Me.Panel4.Controls.Add(Me.Button13)
        With Me.CheckBox3
            .Name = "CheckBox3"
            .Location = New Point(10, 40)
            .Size = New Size(60, 20)
            .Text = "全选"
            AddHandler .Click, AddressOf Me.CheckBox3_Click
        End With
        Me.Panel4.Controls.Add(Me.CheckBox3)
        With Me.Button14
            .Name = "Button14"
            .Location = New Point(90, 38)
            .Size = New Size(75, 23)
            .Text = "刷新"
            AddHandler .Click, AddressOf Me.Button14_Click
        End With
        Me.Panel4.Controls.Add(Me.Button14)
        With Me.Button15
            .Name = "Button15"
            .Location = New Point(170, 38)
            .Size = New Size(75, 23)
            .Text = "删除选中"
            AddHandler .Click, AddressOf Me.Button15_Click
        End With
        Me.Panel4.Controls.Add(Me.Button15)
        With Me.ComboBox4
            .Name = "ComboBox4"
            .Location = New Point(260, 39)
            .Size = New Size(180, 20)
        End With
        Me.Panel4.Controls.Add(Me.ComboBox4)
        With Me.Button18
            .Name = "Button18"
            .Location = New Point(450, 38)
            .Size = New Size(75, 23)
            .Text = "验证"
            AddHandler .Click, AddressOf Me.Button18_Click
        End With
        Me.Panel4.Controls.Add(Me.Button18)
        With Me.ListView3
            .Name = "ListView3"
            .Location = New Point(10, 70)
            .Size = New Size(880, 250)
        End With
        Me.Panel4.Controls.Add(Me.ListView3)
        With Me.Label4
            .Name = "Label4"
            .Location = New Point(10, 333)
            .Size = New Size(70, 16)
            .Text = "发送分组"
        End With
        Me.Panel4.Controls.Add(Me.Label4)
        With Me.ComboBox2
            .Name = "ComboBox2"
            .Location = New Point(80, 330)
            .Size = New Size(150, 20)
        End With
        Me.Panel4.Controls.Add(Me.ComboBox2)
        With Me.CheckBox6
            .Name = "CheckBox6"
            .Location = New Point(240, 330)
            .Size = New Size(80, 20)
            .Text = "仅未发送"
        End With
        Me.Panel4.Controls.Add(Me.CheckBox6)
        With Me.Button20
            .Name = "Button20"
            .Location = New Point(330, 329)
            .Size = New Size(75, 23)
            .Text = "开始"
            AddHandler .Click, AddressOf Me.Button20_Click
        End With
        Me.Panel4.Controls.Add(Me.Button20)
        With Me.Button21
            .Name = "Button21"
            .Location = New Point(410, 329)
            .Size = New Size(75, 23)
            .Text = "停止"
            .Enabled = False
            AddHandler .Click, AddressOf Me.Button21_Click
        End With
        Me.Panel4.Controls.Add(Me.Button21)
        With Me.TextBox5
            .Name = "TextBox5"
            .Location = New Point(10, 360)
            .Size = New Size(880, 175)
            .Multiline = True
            .ScrollBars = ScrollBars.Vertical
        End With
        Me.Panel4.Controls.Add(Me.TextBox5)
        With Me.ListView4
            .Name = "ListView4"
            .Location = New Point(10, 10)
            .Size = New Size(880, 525)
        End With
        Me.Panel5.Controls.Add(Me.ListView4)
        With Me.CheckBox7
            .Name = "CheckBox7"
            .Location = New Point(10, 10)
            .Size = New Size(60, 20)
            .Text = "全选"
            AddHandler .Click, AddressOf Me.CheckBox7_Click
        End With
        Me.Panel8.Controls.Add(Me.CheckBox7)
        With Me.Button30
            .Name = "Button30"
            .Location = New Point(90, 8)
            .Size = New Size(75, 23)
            .Text = "刷新"
            AddHandler .Click, AddressOf Me.Button30_Click
        End With
        Me.Panel8.Controls.Add(Me.Button30)
        With Me.Button31
            .Name = "Button31"
            .Location = New Point(170, 8)
            .Size = New Size(75, 23)
            .Text = "删除选中"
            AddHandler .Click, AddressOf Me.Button31_Click
        End With
        Me.Panel8.Controls.Add(Me.Button31)
        With Me.Button32
            .Name = "Button32"
            .Location = New Point(250, 8)
            .Size = New Size(75, 23)
            .Text = "清空"
            AddHandler .Click, AddressOf Me.Button32_Click
        End With
        Me.Panel8.Controls.Add(Me.Button32)
        With Me.ListView5
            .Name = "ListView5"
            .Location = New Point(10, 40)
            .Size = New Size(880, 495)
        End With
        Me.Panel8.Controls.Add(Me.ListView5)
        Me.Timer1.Interval = 500
        AddHandler Me.Timer1.Tick, AddressOf Me.Timer1_Tick
        Me.ClientSize = New Size(900, 620)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "Form3"
        Me.Text = "外贸EDM营销系统"
        AddHandler Me.Load, AddressOf Me.Form3_Load
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
End Class
