Imports System.Data.SQLite

''' <summary>
''' New group: its name goes into table ca, and Form3's three group boxes are filled again.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Form6
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Location = New Point(10, 13)
        Me.Label1.Size = New Size(60, 16)
        Me.Label1.Text = "分组名称"
        Me.TextBox1.Location = New Point(75, 10)
        Me.TextBox1.Size = New Size(200, 21)
        Me.Button1.Location = New Point(200, 40)
        Me.Button1.Size = New Size(75, 23)
        Me.Button1.Text = "保存"
        AddHandler Me.Button1.Click, AddressOf Me.Button1_Click
        Me.ClientSize = New Size(290, 75)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Button1})
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "新建分组"
        Me.ResumeLayout(False)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.TextBox1.Text = "" Then
            MsgBox("分组名称不能为空", , "提示")
            Exit Sub
        End If
        Dim m_sqlconnection As New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        Dim m_sqlcmd As New SQLiteCommand("insert into ca(ca) values (@ca)", m_sqlconnection)
        m_sqlcmd.Parameters.AddWithValue("@ca", Me.TextBox1.Text)
        m_sqlcmd.ExecuteNonQuery()
        m_sqlconnection.Close()
        Form3.loadca()
        Me.Close()
    End Sub
End Class
