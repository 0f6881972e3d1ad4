''' <summary>
''' One test a job of the main window, each acting through Form3's own controls and dialogs.
''' </summary>
Public Class JobTests
    Private Shared ReadOnly Outbox As String = Application.StartupPath & "/outbox"

    Sub New()
        Start()
    End Sub

    Private Shared Function Mail(ByVal text As String) As String()
        Return Directory.GetFiles(Outbox).Select(Function(f) File.ReadAllText(f)).Where(Function(m) m.Contains(text)).ToArray()
    End Function

    <Fact>
    Sub StartMakesDatabaseAndLoadsEveryList()
        Assert.Equal(6L, Query("select count(*) from sqlite_master where name in ('mailbox','amses','cloud','ca','content','histry')"))
        Assert.Equal("默认分组", Query("select ca from ca where id=1"))
        Ui(Sub()
               Assert.Equal(3, MainForm.ComboBox4.Items.Count)
               Assert.Equal("默认分组", MainForm.ComboBox1.Text & "")
               Assert.Equal("默认分组", MainForm.ComboBox3.Text & "")
               Assert.Equal(6, MainForm.ListView4.Columns.Count + MainForm.ListView5.Columns.Count - MainForm.ListView2.Columns.Count - 1)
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
    Sub AddressesAddListTickDeleteClear()
        Raise(MainForm.Button3)
        Ui(Sub() MainForm.email.Text = "")
        Assert.Equal("邮件或分类不能为空", Answer(MainForm.Button17))
        For Each address In {"a@client.example", "b@client.example"}
            Ui(Sub() MainForm.email.Text = address)
            Raise(MainForm.Button17)
        Next
        Query("insert into mailbox(email,ca,status) values ('other@client.example','其他分组','尚未发送')")
        Raise(MainForm.Button4)
        Raise(MainForm.CheckBox1)
        Ui(Sub()
               Assert.Equal(2, MainForm.ListView1.CheckedItems.Count)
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
        Ui(Sub() My.MyProject.Forms.Form7.TextBox1.Text = "c@client.example" & vbCrLf & vbCrLf & "d@client.example")
        Ui(Sub() Raise(My.MyProject.Forms.Form7.Button1))
        Assert.Equal(2L, Query("select count(*) from mailbox where email in ('c@client.example','d@client.example') and ca='默认分组' and status='尚未发送'"))
    End Sub

    <Fact>
    Sub ExportWritesOnlySentAddresses()
        File.Delete(Application.StartupPath & "/success.txt")
        Query("insert into mailbox(email,ca,status) values ('sent@client.example','默认分组','发送成功'),('failed@client.example','默认分组','发送失败')")
        Assert.Equal("导出成功", Answer(MainForm.Button2))
        Assert.Equal("sent@client.example" & vbCrLf, File.ReadAllText(Application.StartupPath & "/success.txt"))
    End Sub
End Class
