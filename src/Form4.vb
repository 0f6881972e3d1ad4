Imports System.Data.SQLite

''' <summary>
''' New template: title and body, saved into the group chosen on Form3's templates tab.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Form4
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Location = New Point(10, 13)
        Me.Label1.Size = New Size(60, 16)
        Me.Label1.Text = "邮件标题"
        Me.TextBox1.Location = New Point(75, 10)
        Me.TextBox1.Size = New Size(500, 21)
        Me.Label2.Location = New Point(10, 43)
        Me.Label2.Size = New Size(60, 16)
        Me.Label2.Text = "邮件正文"
        Me.TextBox2.Location = New Point(75, 40)
        Me.TextBox2.Size = New Size(500, 300)
        Me.TextBox2.Multiline = True
        Me.TextBox2.ScrollBars = ScrollBars.Vertical
        Me.Button1.Location = New Point(500, 350)
        Me.Button1.Size = New Size(75, 23)
        Me.Button1.Text = "保存"
        AddHandler Me.Button1.Click, AddressOf Me.Button1_Click
        Me.ClientSize = New Size(590, 385)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Button1})
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "添加模板"
        Me.ResumeLayout(False)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.TextBox1.Text = "" Then
            MsgBox("邮件标题不能为空", , "提示")
            Exit Sub
        End If
        Dim m_sqlconnection As New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        Dim m_sqlcmd As New SQLiteCommand(m_sqlconnection)
        SetCommand(m_sqlcmd)
        m_sqlcmd.Parameters.AddWithValue("@title", Me.TextBox1.Text)
        m_sqlcmd.Parameters.AddWithValue("@content", Me.TextBox2.Text)
        m_sqlcmd.ExecuteNonQuery()
        m_sqlconnection.Close()
        Form3.loadlistview2()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The statement that stores the template: a new row in the group chosen on Form3.
    ''' </summary>
    Protected Overridable Sub SetCommand(ByVal m_sqlcmd As SQLiteCommand)
        m_sqlcmd.CommandText = "insert into content(title,content,ca) values (@title,@content,@ca)"
        m_sqlcmd.Parameters.AddWithValue("@ca", Form3.ComboBox3.Text)
    End Sub
End Class
