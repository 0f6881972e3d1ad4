Imports System.Net
Imports System.IO
Imports System.Threading
Imports System.Text
Imports System.Web
Imports System.Management


Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    Function gethtml(url)
        Dim request As HttpWebRequest = HttpWebRequest.Create(New Uri(url))
        ' Sends a GET to the given address, follows redirects and returns the whole body decoded
        ' as UTF-8. Errors are not caught here: a failed connection or an error status makes
        ' GetResponse throw, and the exception reaches the caller.
        request.Timeout = 300000
        ' The timeout is in milliseconds, so 300000 gives up to 5 minutes for the response to
        ' start.
        request.UserAgent = "Mozilla/5.0 (compatible; MSIE 9.0; Windows NT 6.1; WOW64; Trident/5.0)"
        request.Method = "GET"
        request.AllowAutoRedirect = True
        request.Accept = "text/html, application/xhtml+xml, */*"
        Dim response As HttpWebResponse = request.GetResponse()
        Dim stream As Stream = response.GetResponseStream()
        Dim sr As New StreamReader(stream, System.Text.Encoding.GetEncoding("utf-8"))
        Dim source As String = sr.ReadToEnd()
        ' Abort comes only after ReadToEnd has taken the whole body, so no content is lost.
        request.Abort()
        gethtml = source
    End Function
    ''' <summary>
    ''' Posts data as a form-urlencoded body with the given Referer and returns the response body as
    ''' UTF-8 text. The body is encoded as ASCII, so any non-ASCII character turns into "?". Callers
    ''' must URL-encode data before passing it.
    ''' </summary>
    Function senddata(data, url, refer)
        Dim postBuffer As Byte() = System.Text.Encoding.ASCII.GetBytes(data)
        Dim strm As Stream, response As HttpWebResponse
        Dim request As HttpWebRequest = HttpWebRequest.Create(New Uri(url))

        request.Referer = refer
        request.Timeout = 300000
        request.UserAgent = "Mozilla/5.0 (compatible; MSIE 9.0; Windows NT 6.1; WOW64; Trident/5.0)"
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"
        request.Accept = "*/*"
        request.KeepAlive = True
        ' Redirects are not followed, so a 3xx reply is returned as it is and its body becomes the
        ' result.
        request.AllowAutoRedirect = False
        ' ContentLength must be set before GetRequestStream and must equal the bytes written. For
        ' example, "a=1&b=2" gives 7.
        request.ContentLength = postBuffer.Length
        strm = request.GetRequestStream
        strm.Write(postBuffer, 0, postBuffer.Length)
        strm.Flush()
        strm.Close()

        ' The response is requested only after the request stream is closed, which completes the
        ' upload.
        response = request.GetResponse
        Dim streamResponse = response.GetResponseStream
        Dim sRead = New StreamReader(streamResponse, System.Text.Encoding.GetEncoding("utf-8"))
        Dim postContent As String = sRead.ReadToEnd()
        request.Abort()
        sRead.Close()
        streamResponse.Close()
        response.Close()
        senddata = postContent
    End Function


    Private Sub Form3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub


    ''' <summary>
    ''' Runs in a fixed order: mark the first tab active, add the shadow, create the database on
    ''' first run, fill the region list and every view, then start the licence thread. The loaders
    ''' query task.db tables, so the schema must exist first. Otherwise their error handlers leave
    ''' the views empty with no message.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' "1" stands for the PictureBox4/Panel2 tab, so PictureBox4's hover handlers leave its
        ' image alone.
        dingwei = "1"
        ' ORs the drop-shadow bit into the window class style and keeps the bits that are already
        ' set.
        SetClassLong(Me.Handle, GCL_STYLE, GetClassLong(Me.Handle, GCL_STYLE) Or CS_DROPSHADOW)
        ' The schema is built only when the file is missing. An existing database is never changed
        ' here, so adding a column needs its own handling.
        If Not (System.IO.File.Exists(Application.StartupPath + "\task.db")) Then
            SQLite.SQLiteConnection.CreateFile("task.db")
            Dim cnn As New SQLite.SQLiteConnection("Data Source=" + Application.StartupPath + "\task.db")
            cnn.Open()
            Dim cmd As System.Data.Common.DbCommand = cnn.CreateCommand
            ' Column order matters: the loaders read fields by position, and loadlistview1 reads
            ' dr(0) to dr(3) as id, email, ca, status.
            cmd.Connection = cnn
            cmd.CommandText = "create table [mailbox] ([id] INTEGER PRIMARY KEY, [email] TEXT,[ca] TEXT,[status] TEXT)"
            cmd.ExecuteNonQuery()

            cmd.Connection = cnn
            cmd.CommandText = "create table [amses] ([id] INTEGER PRIMARY KEY, [keyid] TEXT,[key] TEXT,[email] TEXT)"
            cmd.ExecuteNonQuery()

            ' The cloud table has five columns, which loadlistview4 reads as dr(0) to dr(4).
            cmd.Connection = cnn
            cmd.CommandText = "create table [cloud] ([id] INTEGER PRIMARY KEY, [keyid] TEXT,[key] TEXT,[email] TEXT,[temp] TEXT)"
            cmd.ExecuteNonQuery()

            cmd.Connection = cnn
            cmd.CommandText = "create table [ca] ([id] INTEGER PRIMARY KEY, [ca] TEXT)"
            cmd.ExecuteNonQuery()
            ' Seeds one row so loadca always has an item for SelectedIndex = 0. With an empty
            ' table that assignment throws, and loadca's handler jumps out.
            cmd.CommandText = "insert into ca(ca) values ('默认分组')"
            cmd.ExecuteNonQuery()
            ' loadlistview2 shows title and ca, and keeps content in a zero-width column.
            cmd.Connection = cnn
            cmd.CommandText = "create table [content] ([id] INTEGER PRIMARY KEY, [title] TEXT, [content] TEXT, [ca] TEXT)"
            cmd.ExecuteNonQuery()
            ' loadlistview5 reads these five fields in this order.
            cmd.Connection = cnn
            cmd.CommandText = "create table [histry] ([id] INTEGER PRIMARY KEY, [email] TEXT,[title] TEXT,[key] TEXT,[ndate] TEXT)"
            cmd.ExecuteNonQuery()


            cnn.Close()
        End If
        ' The order fixes each entry's index. Index 0 is preselected.
        ComboBox4.Items.Add("美国东部（弗吉尼亚北部）")
        ComboBox4.Items.Add("美国西部（俄勒冈）")
        ComboBox4.Items.Add("欧洲（爱尔兰）")
        ComboBox4.SelectedIndex = 0
        loadca()
        ' An empty string means no filter, so every mailbox row is loaded.
        loadlistview1("")

        loadlistview2()
        loadlistview3()
        loadlistview4()
        loadlistview5()


        Label14.Text = "当前用户：" & uname & " | 软件版本：2016-04-11"

        ' The licence check runs on its own thread so its blocking HTTP calls and 30-second sleeps
        ' never freeze the window. New threads are foreground by default, so this one keeps the
        ' process alive until End is called.
        Dim yz As New Thread(AddressOf yzeng)
        yz.Start()

    End Sub

    ''' <summary>
    ''' Loops forever. Every 30 seconds it posts the product name, uname and logintime with step=2.
    ''' A reply of exactly "8" calls jieshu on the UI thread. Any runtime error jumps to rep, which
    ''' counts failures in errnum. Past 3 failures it shows a message and ends the program.
    ''' Otherwise it waits 3 seconds and starts over by calling itself.
    ''' </summary>
    Sub yzeng()

        On Error GoTo rep
yz:

        Dim result, sta, sta2
        ' The product name is URL-encoded as UTF-8 so its Chinese characters survive in the query
        ' string. uname and logintime are appended as they are.
        Dim version = HttpUtility.UrlEncode("外贸EDM营销系统", System.Text.Encoding.GetEncoding("utf-8"))

        Dim objhttp3
        ' Late-bound COM object, so the call fails at run time if MSXML can't be created. That
        ' error is handled like any other at rep.
        objhttp3 = CreateObject("Msxml2.ServerXMLHTTP")
        Dim Url3
        Url3 = "http://www.license-server.example/softlogin.php?Version=" & version & "&UserName=" & uname & "&logintime=" & logintime & "&step=2"
        With objhttp3
            ' Arguments in milliseconds: resolve 10 s, connect 10 s, send 10 s, receive 30 s.
            .setTimeouts(10000, 10000, 10000, 30000)
            ' False makes the request synchronous, so send blocks until the reply arrives or a
            ' timeout raises an error.
            .Open("POST", Url3, False)
            .send()
            sta2 = Now()
            ' Guard loop: if readyState is not 4 after more than 10 seconds, it jumps to rep with
            ' an empty result. Err.Number is still 0 on that path, so rep neither counts nor
            ' retries, and the Sub returns.
            Do While objhttp3.ReadyState <> 4
                sta = Now()
                If DateDiff("s", sta2, sta) > 10 Then
                    result = ""
                    GoTo rep
                Else
                    Application.DoEvents()
                End If
            Loop
            ' responseBody holds the raw bytes. They are turned into text before being compared
            ' with "8".
            result = BytesToBstr(.responseBody)
        End With
        ' Only the exact text "8" acts. Any other reply, including an empty one, just leads to the
        ' next round.
        If result = "8" Then
            ' Invoke runs jieshu on the UI thread, which owns the controls, and waits until it
            ' finishes.
            Me.Invoke(New jieshule(AddressOf jieshu), New Object() {True})
        End If

        ' 30000 ms is a 30-second pause. GoTo yz then repeats the request.
        Threading.Thread.Sleep(30000)
        GoTo yz
rep:
        If Err.Number <> 0 Then
            ' yzeng never resets errnum after a successful round, so failures add up over the
            ' whole session. The fourth failure, when errnum becomes 4, ends the program.
            errnum = errnum + 1
            If errnum > 3 Then
                MsgBox("校验出错，请重新登录", MsgBoxStyle.OkOnly, "提示")
                End
            Else
                Threading.Thread.Sleep(3000)
                ' A retry is a nested call to yzeng. Each retry adds a stack frame, and the
                ' caller's frame never returns while the loop runs.
                yzeng()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The target of jieshule, called by yzeng when the licence server ends the login.
    ''' </summary>
    Sub jieshu(ByVal YesOrNo As Boolean)
        If YesOrNo Then
            isworking = False
            MsgBox("登录已失效，请重新登录", MsgBoxStyle.OkOnly, "提示")
            End
        End If
    End Sub
    Sub loadlistview5()
        ' Any failure, such as a missing table, a locked file or a field that won't convert,
        ' silently stops filling the view. Rows added before the failure stay.
        On Error GoTo rep

        With ListView5
            .Clear()
            .View = View.Details  '详细资料显示模式
            .FullRowSelect = True    '是否可以选择行
            .Columns.Add("编号", 50)
            ' A zero-width column keeps the database id hidden but readable as SubItems(1). The
            ' visible 编号 column is only a counter.
            .Columns.Add("ID", 0)
            .Columns.Add("发送至邮箱", 200)
            .Columns.Add("邮件标题", 300)
            .Columns.Add("Keyuser", 200)
            .Columns.Add("发送时间", 200)
            .MultiSelect = False '不允许多选
            .CheckBoxes = True
        End With

        Dim cnn As New SQLite.SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        cnn.Open()
        Dim cmd As New SQLite.SQLiteCommand(cnn)
        cmd.CommandText = "select * from histry"
        Dim dr As SQLite.SQLiteDataReader = cmd.ExecuteReader()
        Dim ii As Int64 = 0
        While dr.Read()
            Dim itm As ListViewItem
            ' ii numbers rows from 0, so the first history row shows "0" whatever its id.
            itm = ListView5.Items.Add(CStr(ii))
            ' Each field is converted to String. A NULL field (DBNull) can't be converted, raises
            ' an error and ends loading at that row.
            itm.SubItems.AddRange(New String() {dr(0), dr(1), dr(2), dr(3), dr(4)})
            ii = ii + 1
        End While
rep:
        If dr IsNot Nothing Then dr.Close()
        cnn.Close()
    End Sub

    Sub loadca()
        On Error GoTo rep

        ' Clears all three boxes and then fills each with column 1 of every ca row, so they always
        ' list the same values in the same order.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()

        Dim cnn As New SQLite.SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        cnn.Open()
        Dim cmd As New SQLite.SQLiteCommand(cnn)
        cmd.CommandText = "select * from ca"
        Dim dr As SQLite.SQLiteDataReader = cmd.ExecuteReader()
        While dr.Read()
            ComboBox1.Items.Add(dr(1))
            ComboBox2.Items.Add(dr(1))
            ComboBox3.Items.Add(dr(1))
        End While
        ' Picks the first value in each box. With no rows this throws and the handler skips the
        ' other boxes.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
rep:
        If dr IsNot Nothing Then dr.Close()
        cnn.Close()
    End Sub

    Sub loadlistview4()
        On Error GoTo rep

        With ListView4
            .Clear()
            .View = View.Details  '详细资料显示模式
            .FullRowSelect = True    '是否可以选择行
            .Columns.Add("编号", 50)
            .Columns.Add("ID", 0)
            .Columns.Add("Keyuser", 100)
            ' Width 0 hides the key on screen while keeping it in SubItems(3) for code that reads
            ' the row.
            .Columns.Add("KEY", 0)
            .Columns.Add("发件人邮箱", 100)
            .Columns.Add("调用模板", 100)
            .MultiSelect = False '不允许多选
            .CheckBoxes = True
        End With

        Dim cnn As New SQLite.SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        cnn.Open()
        Dim cmd As New SQLite.SQLiteCommand(cnn)
        cmd.CommandText = "select * from cloud"
        Dim dr As SQLite.SQLiteDataReader = cmd.ExecuteReader()
        Dim ii As Int64 = 0

        While dr.Read()

            Dim itm As ListViewItem
            itm = ListView4.Items.Add(CStr(ii))
            ' Five fields fill sub-items 1 to 5, behind the counter in column 0.
            itm.SubItems.AddRange(New String() {dr(0), dr(1), dr(2), dr(3), dr(4)})
            ii = ii + 1
        End While
rep:
        If dr IsNot Nothing Then dr.Close()
        cnn.Close()
    End Sub

    Sub loadlistview3()

        On Error GoTo rep

        With ListView3
            .Clear()
            .View = View.Details  '详细资料显示模式
            .FullRowSelect = True    '是否可以选择行
            .Columns.Add("编号", 50)
            .Columns.Add("ID", 0)
            .Columns.Add("KEYID", 130)
            ' The key is hidden the same way as in ListView4, at SubItems(3).
            .Columns.Add("KEY", 0)
            .Columns.Add("发件人邮箱", 130)
            .MultiSelect = False '不允许多选
            .CheckBoxes = True
        End With

        Dim cnn As New SQLite.SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        cnn.Open()
        Dim cmd As New SQLite.SQLiteCommand(cnn)
        cmd.CommandText = "select * from amses"
        Dim dr As SQLite.SQLiteDataReader = cmd.ExecuteReader()
        Dim ii As Int64 = 0

        While dr.Read()

            Dim itm As ListViewItem
            itm = ListView3.Items.Add(CStr(ii))
            itm.SubItems.AddRange(New String() {dr(0), dr(1), dr(2), dr(3)})
            ii = ii + 1
        End While
rep:
        If dr IsNot Nothing Then dr.Close()
        cnn.Close()
    End Sub

    '加载Listview1
    Sub loadlistview1(ca)
        On Error GoTo rep

        With ListView1
            .Clear()
            .View = View.Details  '详细资料显示模式
            .FullRowSelect = True    '是否可以选择行
            .Columns.Add("编号", 50)
            .Columns.Add("ID", 0)
            .Columns.Add("客户邮箱", 500)
            .Columns.Add("所属分组", 200)
            .Columns.Add("发送状态", 200)

            .MultiSelect = False '不允许多选
            .CheckBoxes = True
        End With

        Dim cnn As New SQLite.SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        cnn.Open()
        Dim cmd As New SQLite.SQLiteCommand(cnn)
        ' An empty argument loads all mailbox rows. Any other value keeps only rows whose ca
        ' column equals it.
        If ca = "" Then
            cmd.CommandText = "select * from mailbox"
        Else
            cmd.CommandText = "select * from mailbox where ca=@ca"
            ' Passing the value as a parameter means quotes in it can't alter the SQL.
            cmd.Parameters.AddWithValue("@ca", CStr(ca))
        End If

        Dim dr As SQLite.SQLiteDataReader = cmd.ExecuteReader()
        Dim ii As Int64 = 0
        While dr.Read()

            Dim itm As ListViewItem
            itm = ListView1.Items.Add(CStr(ii))
            itm.SubItems.AddRange(New String() {dr(0), dr(1), dr(2), dr(3)})
            ii = ii + 1
        End While
rep:
        If dr IsNot Nothing Then dr.Close()
        cnn.Close()
    End Sub

    Sub loadlistview2()

        On Error GoTo rep
        With ListView2
            .Clear()
            .View = View.Details  '详细资料显示模式
            .FullRowSelect = True    '是否可以选择行
            .Columns.Add("编号", 50)
            .Columns.Add("ID", 0)
            .Columns.Add("邮件标题", 600)
            ' The body is kept in a zero-width column, so it travels with the row without being
            ' shown.
            .Columns.Add("邮件正文", 0)
            .Columns.Add("所属分组", 200)
            .MultiSelect = False '不允许多选
            .CheckBoxes = True
        End With


        Dim cnn As New SQLite.SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        cnn.Open()
        Dim cmd As New SQLite.SQLiteCommand(cnn)
        cmd.CommandText = "select * from content"
        Dim dr As SQLite.SQLiteDataReader = cmd.ExecuteReader()
        Dim ii As Int64 = 0
        While dr.Read()

            Dim itm As ListViewItem
            itm = ListView2.Items.Add(CStr(ii))
            itm.SubItems.AddRange(New String() {dr(0), dr(1), dr(2), dr(3)})
            ii = ii + 1
        End While
rep:
        If dr IsNot Nothing Then dr.Close()
        cnn.Close()
    End Sub

    Function Base64Encode(str)
        ' Encoding.Default is the machine's ANSI code page, so the output for non-ASCII text
        ' depends on the system locale. "abc" gives "YWJj" on any ASCII-compatible page.
        Dim Bytes As Byte() = Encoding.Default.GetBytes(str)
        Base64Encode = Convert.ToBase64String(Bytes)
    End Function


    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub PictureBox2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PictureBox2.Image = My.Resources.zuixiao_1
    End Sub


    Private Sub PictureBox2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PictureBox2.Image = My.Resources.zuixiao
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

    Private Sub PictureBox3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PictureBox3.Image = My.Resources.guanbi_1
    End Sub


    Private Sub PictureBox3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PictureBox3.Image = My.Resources.guanbi
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The tabs follow one pattern: set dingwei, show only that tab's panel, give its picture
        ' the active image and reset the others. Here "2" shows Panel3.
        dingwei = "2"
        Panel4.Visible = False
        Panel3.Visible = True
        Panel5.Visible = False
        Panel2.Visible = False
        Panel8.Visible = False
        PictureBox5.Image = My.Resources._02
        PictureBox4.Image = My.Resources._01_2
        PictureBox6.Image = My.Resources._03_2
        PictureBox7.Image = My.Resources._04_2
        PictureBox8.Image = My.Resources._05_21
    End Sub

    Private Sub PictureBox5_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The hover image is applied only when this tab isn't active, so the active image stays
        ' while the pointer passes over.
        If dingwei <> "2" Then
            PictureBox5.Image = My.Resources._02_1
        End If

    End Sub

    Private Sub PictureBox5_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Restores the normal image on leave, again skipping the active tab.
        If dingwei <> "2" Then
            PictureBox5.Image = My.Resources._02_2
        End If

    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' "3" shows Panel4, the same pattern as PictureBox5_Click.
        dingwei = "3"
        Panel4.Visible = True
        Panel5.Visible = False
        Panel3.Visible = False
        Panel2.Visible = False
        Panel8.Visible = False
        PictureBox6.Image = My.Resources._03
        PictureBox5.Image = My.Resources._02_2
        PictureBox4.Image = My.Resources._01_2
        PictureBox7.Image = My.Resources._04_2
        PictureBox8.Image = My.Resources._05_21
    End Sub

    Private Sub PictureBox6_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If dingwei <> "3" Then
            PictureBox6.Image = My.Resources._03_1
        End If

    End Sub

    Private Sub PictureBox6_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If dingwei <> "3" Then
            PictureBox6.Image = My.Resources._03_2
        End If

    End Sub

    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' "4" shows Panel5.
        dingwei = "4"
        Panel4.Visible = False
        Panel3.Visible = False
        Panel2.Visible = False
        Panel5.Visible = True
        Panel8.Visible = False
        PictureBox7.Image = My.Resources._04
        PictureBox5.Image = My.Resources._02_2
        PictureBox6.Image = My.Resources._03_2
        PictureBox4.Image = My.Resources._01_2
        PictureBox8.Image = My.Resources._05_21
    End Sub

    Private Sub PictureBox7_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If dingwei <> "4" Then
            PictureBox7.Image = My.Resources._04_1
        End If

    End Sub

    Private Sub PictureBox7_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If dingwei <> "4" Then
            PictureBox7.Image = My.Resources._04_2
        End If

    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' "5" shows Panel8. PictureBox8's own images use different resource names than the other
        ' tabs.
        dingwei = "5"
        Panel4.Visible = False
        Panel3.Visible = False
        Panel2.Visible = False
        Panel5.Visible = False
        Panel8.Visible = True
        PictureBox8.Image = My.Resources._052
        PictureBox5.Image = My.Resources._02_2
        PictureBox6.Image = My.Resources._03_2
        PictureBox7.Image = My.Resources._04_2
        PictureBox4.Image = My.Resources._01_2
    End Sub

    Private Sub PictureBox8_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If dingwei <> "5" Then
            PictureBox8.Image = My.Resources._05_11
        End If

    End Sub

    Private Sub PictureBox8_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If dingwei <> "5" Then
            PictureBox8.Image = My.Resources._05_22
        End If

    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' "1" shows Panel2, the same state Form3_Load starts in.
        dingwei = "1"
        Panel4.Visible = False
        Panel3.Visible = False
        Panel2.Visible = True
        Panel5.Visible = False
        Panel8.Visible = False
        PictureBox4.Image = My.Resources._01
        PictureBox5.Image = My.Resources._02_2
        PictureBox6.Image = My.Resources._03_2
        PictureBox7.Image = My.Resources._04_2
        PictureBox8.Image = My.Resources._05_21
    End Sub

    Private Sub PictureBox4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The hover image is skipped while tab "1" is active.
        If dingwei <> "1" Then
            PictureBox4.Image = My.Resources._01_1
        End If

    End Sub

    Private Sub PictureBox4_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The image is restored only when another tab is active.
        If dingwei <> "1" Then
            PictureBox4.Image = My.Resources._01_2
        End If

    End Sub

    ''' <summary>
    ''' Left empty, so clicking Button4 runs nothing here.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
