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

    Dim allmail As New Collection
    Dim allapi As New Collection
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
        m_sqlconnection = New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        m_sqlcmd = New SQLiteCommand(m_sqlconnection)
        m_sqlcmd.CommandText = "delete from mailbox where 1=1"
        m_sqlcmd.ExecuteNonQuery()
        m_sqlconnection.Close()
        m_sqlconnection = Nothing
        loadlistview1(Me.ComboBox1.Text)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err
        Dim i As Integer
        Dim ConnStr As String = "Data Source=" & Application.StartupPath & "\task.db"  '设置连接访问Sqlite数据库的连接字符串
        Dim Conn As SQLiteConnection = New SQLiteConnection(ConnStr)     '创建连接对象
        Dim Command As SQLiteCommand                                '创建Sql语句执行对象


        Conn.Open()       '打开连接
        Dim trans As SQLiteTransaction = Conn.BeginTransaction()
        For i = 0 To Me.ListView1.Items.Count - 1
            If Me.ListView1.Items(i).Checked = True Then
                Command = New SQLiteCommand(Conn)
                Command.CommandText = "delete from mailbox where ID=@id"     '设置 Sql语句
                Command.Parameters.AddWithValue("@id", Me.ListView1.Items(i).SubItems(1).Text)
                Command.ExecuteNonQuery()           '执行Sql语句
            End If
            Application.DoEvents()
        Next
        trans.Commit()
        Conn.Close()
        loadlistview1("")
        Exit Sub
err:
        If trans IsNot Nothing Then trans.Rollback()
        Conn.Close()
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
        On Error GoTo err
        Dim i As Integer
        Dim ConnStr As String = "Data Source=" & Application.StartupPath & "\task.db"  '设置连接访问Sqlite数据库的连接字符串
        Dim Conn As SQLiteConnection = New SQLiteConnection(ConnStr)     '创建连接对象
        Dim Command As SQLiteCommand                                '创建Sql语句执行对象


        Conn.Open()       '打开连接

        Dim trans As SQLiteTransaction = Conn.BeginTransaction()
        For i = 0 To Me.ListView2.Items.Count - 1
            If Me.ListView2.Items(i).Checked = True Then
                Command = New SQLiteCommand(Conn)
                Command.CommandText = "delete from content where ID=@id"     '设置 Sql语句
                Command.Parameters.AddWithValue("@id", Me.ListView2.Items(i).SubItems(1).Text)
                Command.ExecuteNonQuery()           '执行Sql语句
            End If
            Application.DoEvents()
        Next
        trans.Commit()
        Conn.Close()
        loadlistview2()
        Exit Sub
err:
        If trans IsNot Nothing Then trans.Rollback()
        Conn.Close()
        If Not (Err.Number = 0) Then
            MsgBox("删除出错", , "提示")
            Exit Sub
        End If
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim m_sqlconnection As SQLiteConnection
        Dim m_sqlcmd As SQLiteCommand
        m_sqlconnection = New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        m_sqlcmd = New SQLiteCommand(m_sqlconnection)
        m_sqlcmd.CommandText = "delete from content where 1=1"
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
        On Error GoTo err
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
err:
        m_sqlconnection.Close()
        If Not (Err.Number = 0) Then
            MsgBox("保存出错", MsgBoxStyle.Information, "提示")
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
        On Error GoTo err
        Dim i As Integer
        Dim ConnStr As String = "Data Source=" & Application.StartupPath & "\task.db"  '设置连接访问Sqlite数据库的连接字符串
        Dim Conn As SQLiteConnection = New SQLiteConnection(ConnStr)     '创建连接对象
        Dim Command As SQLiteCommand                                '创建Sql语句执行对象


        Conn.Open()       '打开连接

        Dim trans As SQLiteTransaction = Conn.BeginTransaction()
        For i = 0 To Me.ListView3.Items.Count - 1
            If Me.ListView3.Items(i).Checked = True Then
                Command = New SQLiteCommand(Conn)
                Command.CommandText = "delete from amses where ID=@id"     '设置 Sql语句
                Command.Parameters.AddWithValue("@id", Me.ListView3.Items(i).SubItems(1).Text)
                Command.ExecuteNonQuery()           '执行Sql语句
            End If
            Application.DoEvents()
        Next
        trans.Commit()
        Conn.Close()
        loadlistview3()
        Exit Sub
err:
        If trans IsNot Nothing Then trans.Rollback()
        Conn.Close()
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
        On Error GoTo err
        If Me.ListView3.CheckedItems.Count = 0 Then
            MsgBox("请至少选择一个用户Keyid验证", , "提示")
            Exit Sub
        End If


        Me.TextBox5.Text = ""
        Dim i As Integer
        For i = 0 To Me.ListView3.Items.Count - 1
            If Me.ListView3.Items(i).Checked = True Then
                Dim keyidBase64 As Object = Base64Encode(Me.ListView3.Items(i).SubItems(2).Text)
                Dim keyBase64 As Object = Base64Encode(Me.ListView3.Items(i).SubItems(3).Text)

                Dim result As String = ""
                If Me.ComboBox4.Text = "美国东部（弗吉尼亚北部）" Then
                    result = senddata("action=VerifiedEmailAddresses&keyid=" & keyidBase64 & "&key=" & keyBase64 & "&frommail=" & Me.ListView3.Items(i).SubItems(4).Text, "http://mailrelay.example/amses2/postmail.php", "")
                End If
                If Me.ComboBox4.Text = "美国西部（俄勒冈）" Then
                    result = senddata("action=VerifiedEmailAddresses&keyid=" & keyidBase64 & "&key=" & keyBase64 & "&frommail=" & Me.ListView3.Items(i).SubItems(4).Text, "http://mailrelay.example/amses/postmail.php", "")
                End If
                If Me.ComboBox4.Text = "欧洲（爱尔兰）" Then
                    result = senddata("action=VerifiedEmailAddresses&keyid=" & keyidBase64 & "&key=" & keyBase64 & "&frommail=" & Me.ListView3.Items(i).SubItems(4).Text, "http://mailrelay.example/amses3/postmail.php", "")
                End If

                If InStr(result, "RequestId") <> 0 Then
                    Me.TextBox5.Text = Me.TextBox5.Text & "验证邮件已发送至" & Me.ListView3.Items(i).SubItems(4).Text & vbCrLf
                Else
                    Me.TextBox5.Text = Me.TextBox5.Text & "发送验证邮件至" & Me.ListView3.Items(i).SubItems(4).Text & "失败" & vbCrLf
                End If
            End If
        Next
        Exit Sub
err:
        If Not (Err.Number = 0) Then
            MsgBox("发送验证出错", MsgBoxStyle.Information, "提示")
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

    ''' <summary>
    ''' The send thread. param is "group|region". Each address in allmail goes out through the next
    ''' account of allapi in turn, with the group's templates in turn, until the list ends or
    ''' Button21 clears isworking. Each result reaches the window through showresult.
    ''' </summary>
    Sub upload(ByVal param As Object)
        Dim cs() As String = Split(param, "|")
        Dim url As String = ""
        If cs(1) = "美国东部（弗吉尼亚北部）" Then url = "http://mailrelay.example/amses2/postmail.php"
        If cs(1) = "美国西部（俄勒冈）" Then url = "http://mailrelay.example/amses/postmail.php"
        If cs(1) = "欧洲（爱尔兰）" Then url = "http://mailrelay.example/amses3/postmail.php"

        Dim titles As New Collection
        Dim contents As New Collection
        Dim m_sqlconnection As New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        Dim m_sqlcmd As New SQLiteCommand("select title,content from content where ca=@ca", m_sqlconnection)
        m_sqlcmd.Parameters.AddWithValue("@ca", cs(0))
        Dim m_dbdatareader As SQLiteDataReader = m_sqlcmd.ExecuteReader()
        While (m_dbdatareader.Read())
            titles.Add(CStr(m_dbdatareader(0)))
            contents.Add(CStr(m_dbdatareader(1)))
        End While
        m_dbdatareader.Close()
        m_sqlconnection.Close()

        If titles.Count = 0 Then
            Me.Invoke(New MethodInvoker(Sub() Me.TextBox5.Text = Me.TextBox5.Text & "分组" & cs(0) & "没有邮件模板" & vbCrLf))
        Else
            Dim i As Integer = 0
            For Each mail As String In allmail
                If isworking = False Then Exit For
                Dim ma() As String = Split(mail, "|")
                Dim api() As String = Split(allapi((i Mod allapi.Count) + 1), "|")
                Dim t As Integer = (i Mod titles.Count) + 1
                Dim result As String = ""
                Try
                    result = senddata("action=SendEmail&keyid=" & Base64Encode(api(0)) & "&key=" & Base64Encode(api(1)) & "&frommail=" & api(2) & "&tomail=" & ma(1) & "&title=" & HttpUtility.UrlEncode(titles(t)) & "&content=" & HttpUtility.UrlEncode(contents(t)), url, "")
                Catch ex As Exception
                End Try
                Me.Invoke(New ListBoxCallBack(AddressOf showresult), ma(1), ma(0), titles(t), api(0), InStr(result, "RequestId") <> 0)
                i = i + 1
            Next
        End If
        Me.Invoke(New MethodInvoker(Sub() upxcnum = upxcnum - 1))
    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each mail of a run: a line in TextBox5, the mailbox row's status,
    ''' and for a sent mail a history row.
    ''' </summary>
    Sub showresult(ByVal tom As String, ByVal id As String, ByVal title As String, ByVal keys As String, ByVal YesOrNo As Boolean)
        Dim m_sqlconnection As New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        Dim m_sqlcmd As New SQLiteCommand("update mailbox set status=@status where id=@id", m_sqlconnection)
        m_sqlcmd.Parameters.AddWithValue("@status", IIf(YesOrNo, "发送成功", "发送失败"))
        m_sqlcmd.Parameters.AddWithValue("@id", id)
        m_sqlcmd.ExecuteNonQuery()
        If YesOrNo Then
            Me.TextBox5.Text = Me.TextBox5.Text & tom & " 发送成功" & vbCrLf
            m_sqlcmd = New SQLiteCommand("insert into histry(email,title,key,ndate) values (@email,@title,@key,@ndate)", m_sqlconnection)
            m_sqlcmd.Parameters.AddWithValue("@email", tom)
            m_sqlcmd.Parameters.AddWithValue("@title", title)
            m_sqlcmd.Parameters.AddWithValue("@key", keys)
            m_sqlcmd.Parameters.AddWithValue("@ndate", CStr(Now()))
            m_sqlcmd.ExecuteNonQuery()
        Else
            Me.TextBox5.Text = Me.TextBox5.Text & tom & " 发送失败" & vbCrLf
        End If
        m_sqlconnection.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If upxcnum = 0 Then
            Timer1.Enabled = False
            isworking = False
            Me.Button20.Enabled = True
            Me.Button21.Enabled = False
            Me.TextBox5.Text = Me.TextBox5.Text & "发送完成" & vbCrLf
            loadlistview1("")
            loadlistview5()
        End If
    End Sub

End Class
