Imports System
Imports System.Net
Imports System.Math
Imports System.Data.SqlClient
Imports System.Web
Imports ChilkatDotNet4
Imports System.Threading.Thread
Imports System.Data.SQLite
Imports Newtonsoft.Json



Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents key As System.Windows.Forms.TextBox
    Friend WithEvents keyid As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents email As System.Windows.Forms.TextBox
    Friend WithEvents fjr As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox

    Dim allmail As Collection
    Dim allapi As Collection
    Dim upxcnum As Integer


    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox1.Checked = True Then
            Dim i As Integer
            For i = 0 To Me.ListView1.Items.Count - 1
                Me.ListView1.Items(i).Checked = True
            Next
        Else
            Dim i As Integer
            For i = 0 To Me.ListView1.Items.Count - 1
                Me.ListView1.Items(i).Checked = False
            Next
        End If
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim m_sqlconnection As SQLiteConnection
        Dim m_sqlcmd As SQLiteCommand
        Dim sqlstr As String
        m_sqlconnection = New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        m_sqlcmd = New SQLiteCommand(m_sqlconnection)
        sqlstr = "delete from mailbox where 1=1"
        m_sqlcmd.CommandText = "" & sqlstr & ""
        m_sqlcmd.ExecuteNonQuery()
        m_sqlconnection.Close()
        m_sqlconnection = Nothing
        loadlistview1(Me.ComboBox1.Text)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err_Renamed
        Dim i As Integer
        Dim ConnStr As String = "Data Source=" & Application.StartupPath & "\task.db"  '设置连接访问Sqlite数据库的连接字符串
        Dim Conn As SQLiteConnection = New SQLiteConnection(ConnStr)     '创建连接对象
        Dim Command As SQLiteCommand                                '创建Sql语句执行对象
        Dim sqlstr As String
        Dim msg As String


        Conn.Open()       '打开连接
        Dim mydbnew_renamed As SQLiteTransaction = Conn.BeginTransaction()
        For i = 0 To Me.ListView1.Items.Count - 1
            If Me.ListView1.Items(i).Checked = True Then
                Command = New SQLiteCommand(Conn)
                sqlstr = "delete from mailbox where ID=@id"
                Command.CommandText = "" & sqlstr & ""     '设置 Sql语句
                Command.Parameters.AddWithValue("@id", Me.ListView1.Items(i).SubItems(1).Text)
                Command.ExecuteNonQuery()           '执行Sql语句
            End If
            Application.DoEvents()
        Next
        mydbnew_renamed.Commit()
        Conn.Close()
        loadlistview1("")
        Exit Sub
err_Renamed:
        If Not (Err.Number = 0) Then
            MsgBox("删除出错", , "提示")
            Exit Sub
        End If
    End Sub

    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        loadlistview1(Me.ComboBox1.Text)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Form7.Show()
        Form7.TopMost = True
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        loadlistview2()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err_Renamed
        Dim i As Integer
        Dim ConnStr As String = "Data Source=" & Application.StartupPath & "\task.db"  '设置连接访问Sqlite数据库的连接字符串
        Dim Conn As SQLiteConnection = New SQLiteConnection(ConnStr)     '创建连接对象
        Dim Command As SQLiteCommand                                '创建Sql语句执行对象
        Dim sqlstr As String
        Dim msg As String


        Conn.Open()       '打开连接

        Dim mydbnew_renamed As SQLiteTransaction = Conn.BeginTransaction()
        For i = 0 To Me.ListView2.Items.Count - 1
            If Me.ListView2.Items(i).Checked = True Then
                Command = New SQLiteCommand(Conn)
                sqlstr = "delete from content where ID=@id"
                Command.CommandText = "" & sqlstr & ""     '设置 Sql语句
                Command.Parameters.AddWithValue("@id", Me.ListView2.Items(i).SubItems(1).Text)
                Command.ExecuteNonQuery()           '执行Sql语句
            End If
            Application.DoEvents()
        Next
        mydbnew_renamed.Commit()
        Conn.Close()
        loadlistview2()
        Exit Sub
err_Renamed:
        If Not (Err.Number = 0) Then
            MsgBox("删除出错", , "提示")
            Exit Sub
        End If
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim m_sqlconnection As SQLiteConnection
        Dim m_sqlcmd As SQLiteCommand
        Dim sqlstr As String
        m_sqlconnection = New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        m_sqlcmd = New SQLiteCommand(m_sqlconnection)
        sqlstr = "delete from content where 1=1"
        m_sqlcmd.CommandText = "" & sqlstr & ""
        m_sqlcmd.ExecuteNonQuery()
        m_sqlconnection.Close()
        m_sqlconnection = Nothing
        loadlistview2()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox2.Checked = True Then
            Dim i As Integer
            For i = 0 To Me.ListView2.Items.Count - 1
                Me.ListView2.Items(i).Checked = True
            Next
        Else
            Dim i As Integer
            For i = 0 To Me.ListView2.Items.Count - 1
                Me.ListView2.Items(i).Checked = False
            Next
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Form4.Show()
        Form4.TopMost = True
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        For i = 0 To Me.ListView2.Items.Count - 1
            If Me.ListView2.Items(i).Selected = True Then
                nid = Me.ListView2.Items(i).SubItems(1).Text
            End If
        Next
        If nid > 0 Then
            Form5.Show()
            Form5.TopMost = True
        End If
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Form6.Show()
        Form6.TopMost = True
    End Sub


    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err_Renamed
        If Me.email.Text = "" Or Me.ComboBox1.Text = "" Then
            MsgBox("邮件或分类不能为空", , "提示")
            Exit Sub
        End If
        Dim m_sqlconnection As SQLiteConnection
        Dim m_sqlcmd As SQLiteCommand
        m_sqlconnection = New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        m_sqlcmd = New SQLiteCommand(m_sqlconnection)
        m_sqlcmd.CommandText = "insert into mailbox(email,ca,status) values (@email,@ca,'尚未发送')"
        m_sqlcmd.Parameters.AddWithValue("@email", Me.email.Text)
        m_sqlcmd.Parameters.AddWithValue("@ca", Me.ComboBox1.Text)
        m_sqlcmd.ExecuteNonQuery()
        m_sqlconnection.Close()
        loadlistview1(Me.ComboBox1.Text)

        Exit Sub
err_Renamed:
        If Not (Err.Number = 0) Then
            MsgBox("保存出错", 0 + 64, "提示")
            Exit Sub
        End If
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        loadlistview3()

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox3.Checked = True Then
            Dim i As Integer
            For i = 0 To Me.ListView3.Items.Count - 1
                Me.ListView3.Items(i).Checked = True
            Next
        Else
            Dim i As Integer
            For i = 0 To Me.ListView3.Items.Count - 1
                Me.ListView3.Items(i).Checked = False
            Next
        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err_Renamed
        Dim i As Integer
        Dim ConnStr As String = "Data Source=" & Application.StartupPath & "\task.db"  '设置连接访问Sqlite数据库的连接字符串
        Dim Conn As SQLiteConnection = New SQLiteConnection(ConnStr)     '创建连接对象
        Dim Command As SQLiteCommand                                '创建Sql语句执行对象
        Dim sqlstr As String
        Dim msg As String


        Conn.Open()       '打开连接

        Dim mydbnew_renamed As SQLiteTransaction = Conn.BeginTransaction()
        For i = 0 To Me.ListView3.Items.Count - 1
            If Me.ListView3.Items(i).Checked = True Then
                Command = New SQLiteCommand(Conn)
                sqlstr = "delete from amses where ID=@id"
                Command.CommandText = "" & sqlstr & ""     '设置 Sql语句
                Command.Parameters.AddWithValue("@id", Me.ListView3.Items(i).SubItems(1).Text)
                Command.ExecuteNonQuery()           '执行Sql语句
            End If
            Application.DoEvents()
        Next
        mydbnew_renamed.Commit()
        Conn.Close()
        loadlistview3()
        Exit Sub
err_Renamed:
        If Not (Err.Number = 0) Then
            MsgBox("删除出错", , "提示")
            Exit Sub
        End If
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.keyid.Text = "" Or Me.key.Text = "" Or Me.fjr.Text = "" Then
            MsgBox("请先填写完整再提交", , "提示")
            Exit Sub
        End If
        Dim m_sqlconnection As SQLiteConnection
        Dim m_sqlcmd As SQLiteCommand
        m_sqlconnection = New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        m_sqlcmd = New SQLiteCommand(m_sqlconnection)
        m_sqlcmd.CommandText = "insert into amses(keyid,key,email) values (@keyid,@key,@email)"
        m_sqlcmd.Parameters.AddWithValue("@keyid", Me.keyid.Text)
        m_sqlcmd.Parameters.AddWithValue("@key", Me.key.Text)
        m_sqlcmd.Parameters.AddWithValue("@email", Me.fjr.Text)
        m_sqlcmd.ExecuteNonQuery()
        m_sqlconnection.Close()
        loadlistview3()
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err_Renamed
        If Me.ListView3.CheckedItems.Count = 0 Then
            MsgBox("请至少选择一个用户Keyid验证", , "提示")
            Exit Sub
        End If


        Me.TextBox5.Text = ""
        Dim i As Integer
        For i = 0 To Me.ListView3.Items.Count - 1
            If Me.ListView3.Items(i).Checked = True Then
                Dim atr2 As Object = Base64Encode(Me.ListView3.Items(i).SubItems(2).Text)
                Dim atr3 As Object = Base64Encode(Me.ListView3.Items(i).SubItems(3).Text)

                Dim result As String = ""
                If Me.ComboBox4.Text = "美国东部（弗吉尼亚北部）" Then
                    result = senddata("action=VerifiedEmailAddresses&keyid=" & atr2 & "&key=" & atr3 & "&frommail=" & Me.ListView3.Items(i).SubItems(4).Text, "http://mailrelay.example/amses2/postmail.php", "")
                End If
                If Me.ComboBox4.Text = "美国西部（俄勒冈）" Then
                    result = senddata("action=VerifiedEmailAddresses&keyid=" & atr2 & "&key=" & atr3 & "&frommail=" & Me.ListView3.Items(i).SubItems(4).Text, "http://mailrelay.example/amses/postmail.php", "")
                End If
                If Me.ComboBox4.Text = "欧洲（爱尔兰）" Then
                    result = senddata("action=VerifiedEmailAddresses&keyid=" & atr2 & "&key=" & atr3 & "&frommail=" & Me.ListView3.Items(i).SubItems(4).Text, "http://mailrelay.example/amses3/postmail.php", "")
                End If

                If InStr(result, "RequestId") <> 0 Then
                    Me.TextBox5.Text = Me.TextBox5.Text & "验证邮件已发送至" & Me.ListView3.Items(i).SubItems(4).Text & vbCrLf
                Else
                    Me.TextBox5.Text = Me.TextBox5.Text & "发送验证邮件至" & Me.ListView3.Items(i).SubItems(4).Text & "失败" & vbCrLf
                End If
            End If
        Next
        Exit Sub
err_Renamed:
        If Not (Err.Number = 0) Then
            MsgBox("发送验证出错", 0 + 64, "提示")
            Exit Sub
        End If
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        isworking = False
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Dim i As Integer
        Dim m_sqlconnection As SQLiteConnection
        Dim m_sqlcmd As SQLiteCommand
        Dim sqlstr As String

        Dim m_dbdatareader As SQLiteDataReader

        If Me.ComboBox2.Text = "" Then
            MsgBox("请填写完整再提交", , "提示")
            Exit Sub
        End If

        ServicePointManager.DefaultConnectionLimit = 65500
        ServicePointManager.MaxServicePointIdleTime = 3600000

        If Me.ListView3.CheckedItems.Count <= 0 Then
            MsgBox("请至少选择一个账户Keyid进行发布", , "提示")
            Exit Sub
        End If

        Me.allapi.Clear()
        allmail.Clear()

        isworking = True
        Me.Button20.Enabled = False
        Me.Button21.Enabled = True

        Me.TextBox5.Text = "初始化数据..." & vbCrLf


        m_sqlconnection = New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        m_sqlcmd = New SQLiteCommand(m_sqlconnection)
        If CheckBox6.Checked = True Then
            m_sqlcmd.CommandText = "select * from mailbox where ca=@ca and status='尚未发送'"
        Else
            m_sqlcmd.CommandText = "select * from mailbox where ca=@ca"
        End If
        m_sqlcmd.Parameters.AddWithValue("@ca", Me.ComboBox2.Text)

        m_dbdatareader = m_sqlcmd.ExecuteReader()
        While (m_dbdatareader.Read())
            allmail.Add(CStr(m_dbdatareader(0)) & "|" & CStr(m_dbdatareader(1)))
            Application.DoEvents()
        End While
        m_dbdatareader.Close()
        m_sqlconnection.Close()

        For i = 0 To Me.ListView3.Items.Count - 1
            If Me.ListView3.Items(i).Checked = True Then
                allapi.Add(Me.ListView3.Items(i).SubItems(2).Text & "|" & Me.ListView3.Items(i).SubItems(3).Text & "|" & Me.ListView3.Items(i).SubItems(4).Text)
            End If
        Next

        Dim myThread As New System.Threading.Thread(AddressOf upload)
        myThread.Start(Me.ComboBox2.Text & "|" & Me.ComboBox4.Text)

        upxcnum = upxcnum + 1
        Timer1.Enabled = True


    End Sub

End Class
