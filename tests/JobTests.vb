''' <summary>
''' One test a job of the main window, each acting through Form3's own controls and dialogs. Each
''' class runs in a runner of its own (tests/run), so that each ends before the refused licence
''' heartbeat ends the program.
''' </summary>
Public MustInherit Class OnTheMainWindow
    Sub New()
        Start()
    End Sub
End Class

''' <summary>The window itself: its start, the licence heartbeat, the tabs and the test mail.</summary>
Public Class WindowTests
    Inherits OnTheMainWindow

    <Fact>
    Sub StartMakesDatabaseAndLoadsEveryList()
        Assert.Equal(6L, Query("select count(*) from sqlite_master where name in ('mailbox','amses','cloud','ca','content','histry')"))
        Assert.Equal("默认分组", Query("select ca from ca where id=1"))
        Ui(Sub()
               Assert.Equal(3, MainForm.ComboBox4.Items.Count)
               Assert.Equal("默认分组", MainForm.ComboBox1.Text & "")
               Assert.Equal("默认分组", MainForm.ComboBox3.Text & "")
               Assert.Equal({5, 5, 5, 6, 6}, {MainForm.ListView1, MainForm.ListView2, MainForm.ListView3, MainForm.ListView4, MainForm.ListView5}.Select(Function(list) list.Columns.Count))
               Assert.StartsWith("当前用户：", MainForm.Label14.Text)
           End Sub)
    End Sub

    <Fact>
    Sub RefusedHeartbeatIsCounted()
        WaitFor(Function() 剩余功能模块.errnum > 0)
    End Sub

    <Fact>
    Sub TabsSwitchPanelsAndImages()
        Dim colour = Function(box As PictureBox) CType(box.Image, Bitmap).GetPixel(1, 1).ToArgb()
        Raise(MainForm.PictureBox6)
        Ui(Sub()
               Assert.True(MainForm.Panel4.Visible And Not MainForm.Panel2.Visible And Not MainForm.Panel3.Visible)
               Assert.Equal(My.Resources._03.GetPixel(1, 1).ToArgb(), colour(MainForm.PictureBox6))
               Assert.Equal(My.Resources._01_2.GetPixel(1, 1).ToArgb(), colour(MainForm.PictureBox4))
           End Sub)
        Raise(MainForm.PictureBox5, "OnMouseEnter")
        Raise(MainForm.PictureBox6, "OnMouseEnter")
        Ui(Sub() Assert.Equal(My.Resources._02_1.GetPixel(1, 1).ToArgb(), colour(MainForm.PictureBox5)))
        Ui(Sub() Assert.Equal(My.Resources._03.GetPixel(1, 1).ToArgb(), colour(MainForm.PictureBox6)))
        Raise(MainForm.PictureBox5, "OnMouseLeave")
        Ui(Sub() Assert.Equal(My.Resources._02_2.GetPixel(1, 1).ToArgb(), colour(MainForm.PictureBox5)))
        For Each picture As PictureBox In {MainForm.PictureBox7, MainForm.PictureBox8, MainForm.PictureBox5, MainForm.PictureBox4}
            Raise(picture)
        Next
        Ui(Sub() Assert.True(MainForm.Panel2.Visible And Not MainForm.Panel3.Visible And Not MainForm.Panel5.Visible And Not MainForm.Panel8.Visible))
        Raise(MainForm.PictureBox2)
        WaitFor(Function() MainForm.Invoke(Function() MainForm.WindowState) = FormWindowState.Minimized)
        Ui(Sub() MainForm.WindowState = FormWindowState.Normal)
    End Sub

    <Fact>
    Sub TestMailStopsAtRefusedTrialUnlock()
        Dim sent As Object = ""
        Assert.Equal("Component unlock failed", Answer(Sub() Ui(Sub() sent = MainForm.dosendmail())))
        Assert.Null(sent)
    End Sub
End Class

''' <summary>The lists and their dialogs: addresses, groups, templates, accounts, history and cloud.</summary>
Public Class ListTests
    Inherits OnTheMainWindow

    <Fact>
    Sub AddressesAddListTickDeleteClear()
        Raise(MainForm.Button3)
        Ui(Sub() MainForm.email.Text = "")
        Assert.Equal("邮件或分类不能为空", Answer(Sub() Raise(MainForm.Button17)))
        For Each address In {"a@client.example", "b@client.example"}
            Ui(Sub() MainForm.email.Text = address)
            Raise(MainForm.Button17)
        Next
        Query("insert into mailbox(email,ca,status) values ('other@client.example','其他分组','尚未发送'),('c@client.example','默认分组','尚未发送')")
        Raise(MainForm.Button4)
        TickAll(MainForm.CheckBox1)
        Ui(Sub()
               Assert.Equal(3, MainForm.ListView1.CheckedItems.Count)
               Assert.Equal("a@client.example", MainForm.ListView1.Items(0).SubItems(2).Text)
               MainForm.ListView1.Items(0).Checked = False
           End Sub)
        Raise(MainForm.Button6)
        Assert.Equal(2L, Query("select count(*) from mailbox where email in ('a@client.example','other@client.example')"))
        Raise(MainForm.Button3)
        Assert.Equal(0L, Query("select count(*) from mailbox"))
    End Sub

    <Fact>
    Sub ImportThroughForm7()
        Raise(MainForm.Button7)
        Dim form7 = Dialog(Function() My.MyProject.Forms.Form7)
        Ui(Sub() form7.TextBox1.Text = "c@client.example" & vbCrLf & vbCrLf & "d@client.example")
        Raise(form7.Button1)
        Assert.Equal(2L, Query("select count(*) from mailbox where email in ('c@client.example','d@client.example') and ca='默认分组' and status='尚未发送'"))
    End Sub

    <Fact>
    Sub ExportWritesOnlySentAddresses()
        File.Delete(Application.StartupPath & "/success.txt")
        Query("delete from mailbox")
        Query("insert into mailbox(email,ca,status) values ('sent@client.example','默认分组','发送成功'),('failed@client.example','默认分组','发送失败')")
        Assert.Equal("导出成功", Answer(Sub() Raise(MainForm.Button2)))
        Assert.Equal("sent@client.example" & vbCrLf, File.ReadAllText(Application.StartupPath & "/success.txt"))
    End Sub

    <Fact>
    Sub NewGroupThroughForm6ShowsInEveryGroupBox()
        Raise(MainForm.Button16)
        Dim form6 = Dialog(Function() My.MyProject.Forms.Form6)
        Assert.Equal("分组名称不能为空", Answer(Sub() Raise(form6.Button1)))
        Ui(Sub() form6.TextBox1.Text = "展会客户")
        Raise(form6.Button1)
        Ui(Sub()
               For Each box In {MainForm.ComboBox1, MainForm.ComboBox2, MainForm.ComboBox3}
                   Assert.Contains("展会客户", box.Items.Cast(Of Object).Select(Function(item) item.ToString()))
               Next
           End Sub)
    End Sub

    <Fact>
    Sub TemplatesAddEditTickDeleteClear()
        Raise(MainForm.Button12)
        Ui(Sub() MainForm.ComboBox3.Text = "模板分组")
        Raise(MainForm.Button9)
        Dim form4 = Dialog(Function() My.MyProject.Forms.Form4)
        Assert.Equal("邮件标题不能为空", Answer(Sub() Raise(form4.Button1)))
        Ui(Sub()
               form4.TextBox1.Text = "新品上市"
               form4.TextBox2.Text = "正文"
           End Sub)
        Raise(form4.Button1)
        Ui(Sub() MainForm.ListView2.Items(0).Selected = True)
        Raise(MainForm.Button10)
        Dim form5 = Dialog(Function() My.MyProject.Forms.Form5)
        Ui(Sub()
               Assert.Equal("新品上市", form5.TextBox1.Text)
               form5.TextBox2.Text = "新正文"
           End Sub)
        Raise(form5.Button1)
        Assert.Equal("新品上市|新正文|模板分组", Query("select title||'|'||content||'|'||ca from content"))
        Query("insert into content(title,content,ca) values ('t2','c2','模板分组'),('t3','c3','模板分组')")
        Raise(MainForm.Button8)
        TickAll(MainForm.CheckBox2)
        Ui(Sub() MainForm.ListView2.Items(0).Checked = False)
        Raise(MainForm.Button11)
        Assert.Equal("新品上市", Query("select group_concat(title) from content"))
        Raise(MainForm.Button12)
        Assert.Equal(0L, Query("select count(*) from content"))
    End Sub

    <Fact>
    Sub AccountsAddTickDelete()
        Query("delete from amses")
        Ui(Sub()
               MainForm.keyid.Text = "AKIDONE"
               MainForm.key.Text = ""
               MainForm.fjr.Text = "one@sender.example"
           End Sub)
        Assert.Equal("请先填写完整再提交", Answer(Sub() Raise(MainForm.Button13)))
        Ui(Sub() MainForm.key.Text = "secret")
        Raise(MainForm.Button13)
        Query("insert into amses(keyid,key,email) values ('AKIDTWO','secret2','two@sender.example')")
        Raise(MainForm.Button14)
        TickAll(MainForm.CheckBox3)
        Ui(Sub() MainForm.ListView3.Items(1).Checked = False)
        Raise(MainForm.Button15)
        Assert.Equal("AKIDTWO", Query("select group_concat(keyid) from amses"))
    End Sub

    <Fact>
    Sub HistoryRefreshTickDeleteClear()
        Query("insert into histry(email,title,key,ndate) values ('x@client.example','t','AKID','2026-12-16'),('y@client.example','t','AKID','2026-12-16')")
        Raise(MainForm.Button30)
        TickAll(MainForm.CheckBox7)
        Ui(Sub() MainForm.ListView5.Items(0).Checked = False)
        Raise(MainForm.Button31)
        Assert.Equal(1L, Query("select count(*) from histry"))
        Raise(MainForm.Button32)
        Assert.Equal(0L, Query("select count(*) from histry"))
    End Sub

    <Fact>
    Sub CloudListShowsTableCloud()
        Query("insert into cloud(keyid,key,email,temp) values ('AKIDCLOUD','k','cloud@sender.example','模板')")
        Ui(Sub() MainForm.loadlistview4())
        Ui(Sub() Assert.Equal("cloud@sender.example", MainForm.ListView4.Items(0).SubItems(4).Text))
    End Sub
End Class

''' <summary>The mail relay, reached through the stub server: a page fetched and the sender verified.</summary>
Public Class RelayTests
    Inherits OnTheMainWindow

    <Fact>
    Sub GethtmlReturnsTheRelayReply()
        Assert.Contains("InvalidAction", MainForm.gethtml("http://mailrelay.example/amses/postmail.php"))
    End Sub

    <Fact>
    Sub VerifySenderInEachRegion()
        AddAccounts()
        Assert.Equal("请至少选择一个用户Keyid验证", Answer(Sub() Raise(MainForm.Button18)))
        TickAll(MainForm.CheckBox3)
        For Each region In {"US East", "US West", "Europe"}
            Ui(Sub() MainForm.ComboBox4.SelectedIndex = Array.IndexOf({"US East", "US West", "Europe"}, region))
            Raise(MainForm.Button18)
            Ui(Sub() Assert.Equal("验证邮件已发送至one@sender.example" & vbCrLf & "验证邮件已发送至two@sender.example" & vbCrLf, MainForm.TextBox5.Text))
            Assert.Single(Mail("Region: " & region & vbLf & "KeyId: AKIDONE" & vbLf & "From: one@sender.example" & vbLf & "To: one@sender.example"))
            Assert.Single(Mail("Region: " & region & vbLf & "KeyId: AKIDTWO" & vbLf & "From: two@sender.example" & vbLf & "To: two@sender.example"))
        Next
    End Sub
End Class

''' <summary>The send run through the relay.</summary>
Public Class SendRunTests
    Inherits OnTheMainWindow

    <Fact>
    Sub SendRunMailsTheGroupThroughTheTickedAccountsInTurn()
        AddAccounts()
        Query("delete from mailbox")
        Query("delete from histry")
        Query("insert into content(title,content,ca) values ('Spring offer','Our prices','发送组')")
        Query("insert into mailbox(email,ca,status) values ('r1@client.example','发送组','尚未发送'),('r2@client.example','发送组','尚未发送'),('r3@client.example','发送组','尚未发送'),('r4@client.example','空组','尚未发送')")
        Dim run = Sub(group As String, action As Action)
                      Ui(Sub() MainForm.ComboBox2.Text = group)
                      action()
                      WaitFor(Function() MainForm.Invoke(Function() MainForm.TextBox5.Text).Contains("发送完成"))
                  End Sub
        Ui(Sub() MainForm.ComboBox2.Text = "")
        Assert.Equal("请填写完整再提交", Answer(Sub() Raise(MainForm.Button20)))
        Ui(Sub() MainForm.ComboBox2.Text = "发送组")
        Assert.Equal("请至少选择一个账户Keyid进行发布", Answer(Sub() Raise(MainForm.Button20)))
        TickAll(MainForm.CheckBox3)
        Ui(Sub() MainForm.ComboBox4.SelectedIndex = 2)
        run("空组", Sub() Raise(MainForm.Button20))
        Ui(Sub() Assert.Contains("没有邮件模板", MainForm.TextBox5.Text))
        run("发送组", Sub() Raise(MainForm.Button20))
        Ui(Sub() Assert.Contains("r3@client.example 发送成功", MainForm.TextBox5.Text))
        For Each sent In {"AKIDONE|one@sender.example|r1", "AKIDTWO|two@sender.example|r2", "AKIDONE|one@sender.example|r3"}
            Dim field = sent.Split("|"c)
            Assert.Single(Mail("Region: Europe" & vbLf & "KeyId: " & field(0) & vbLf & "From: " & field(1) & vbLf & "To: " & field(2) & "@client.example" & vbLf & "Subject: Spring offer" & vbLf & vbLf & "Our prices"))
        Next
        Assert.Equal(3L, Query("select count(*) from mailbox where status='发送成功'"))
        Assert.Equal(3L, Query("select count(*) from histry where title='Spring offer' and key in ('AKIDONE','AKIDTWO')"))
        Ui(Sub() MainForm.CheckBox6.Checked = True)
        run("发送组", Sub() Raise(MainForm.Button20))
        Assert.Equal(3, Directory.GetFiles(Outbox).Length)
        Ui(Sub() MainForm.CheckBox6.Checked = False)
        run("发送组", Sub() Ui(Sub()
                                  Raise(MainForm.Button20)
                                  Raise(MainForm.Button21)
                              End Sub))
        Assert.InRange(Directory.GetFiles(Outbox).Length, 3, 5)
    End Sub
End Class
