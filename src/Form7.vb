Imports System.Data.SQLite

''' <summary>
''' Import addresses: one a line, into the group chosen on Form3's addresses tab, as 尚未发送.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Form7
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.TextBox1.Location = New Point(10, 10)
        Me.TextBox1.Size = New Size(400, 300)
        Me.TextBox1.Multiline = True
        Me.TextBox1.ScrollBars = ScrollBars.Vertical
        Me.Button1.Location = New Point(335, 320)
        Me.Button1.Size = New Size(75, 23)
        Me.Button1.Text = "导入"
        AddHandler Me.Button1.Click, AddressOf Me.Button1_Click
        Me.ClientSize = New Size(420, 355)
        Me.Controls.AddRange(New Control() {Me.TextBox1, Me.Button1})
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "批量导入（每行一个邮箱）"
        Me.ResumeLayout(False)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(Me.TextBox1.Text) = "" Then
            MsgBox("请填写要导入的邮箱", , "提示")
            Exit Sub
        End If
        Dim Conn As New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        Conn.Open()
        Dim trans As SQLiteTransaction = Conn.BeginTransaction()
        For Each line As String In Me.TextBox1.Lines
            If Trim(line) <> "" Then
                Dim Command As New SQLiteCommand("insert into mailbox(email,ca,status) values (@email,@ca,'尚未发送')", Conn)
                Command.Parameters.AddWithValue("@email", Trim(line))
                Command.Parameters.AddWithValue("@ca", Form3.ComboBox1.Text)
                Command.ExecuteNonQuery()
            End If
        Next
        trans.Commit()
        Conn.Close()
        Form3.loadlistview1("")
        Me.Close()
    End Sub
End Class
