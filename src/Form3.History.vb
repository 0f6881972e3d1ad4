Imports System.Management
Imports System.Data.SQLite
Imports System.Linq
Imports 外贸EDM营销系统.剩余功能模块
Imports System.Net.Mail
Imports System.Web
Imports Chilkat
Imports Newtonsoft
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json


Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents ListView5 As System.Windows.Forms.ListView

    ''' <summary>
    ''' Sends one fixed test message and reports each outcome in a message box. No path assigns
    ''' a return value, so callers get Nothing whether or not the send worked.
    ''' </summary>
    Public Function dosendmail() As Object

        Dim mailman As New MailMan


        ' The component must be unlocked before any send. If unlocking fails, the method stops
        ' before any SMTP settings are applied.
        Dim success As Boolean = mailman.UnlockComponent("30-day trial")
        If (success <> True) Then
            MsgBox("Component unlock failed")
            Exit Function
        End If




        mailman.SmtpHost = "smtp.mailgun.org"
        mailman.SmtpPort = 587
        ' Port 587 with StartTLS means the session opens in plain text and is upgraded to TLS
        ' before the username and password below are sent.
        mailman.StartTLS = True

        mailman.SmtpUsername = "sender@mail.example"
        mailman.SmtpPassword = "YOUR_SMTP_PASSWORD"

        ' Create an email object:
        Dim email As New Email

        email.Subject = "This is a test"
        email.Body = "This is a test"
        email.From = "sender@mail.example"
        ' The first argument is the display name and the second is the address.
        email.AddTo("recipient", "recipient@mail.example")

        ' On failure, LastErrorText holds the library's diagnostic log for this call, and it
        ' is shown unchanged.
        success = mailman.SendEmail(email)
        If (success <> True) Then
            MsgBox(mailman.LastErrorText)
            Exit Function
        End If

        MsgBox("Mail Sent!")
    End Function

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This only calls loadlistview5; nothing is written to the database here.
        loadlistview5()
    End Sub

    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ll
        Dim conn1 As New SQLiteConnection("Data Source=" + Application.StartupPath + "\task.db") 'conn 

        conn1.Open()
        ' 开始事务 
        Dim trans As System.Data.Common.DbTransaction = conn1.BeginTransaction
        Dim i As Integer

        ' Each ticked row is deleted by the ID held in its second column (SubItems(1)), and
        ' unticked rows are skipped. If no rows are ticked, the commit changes nothing.
        For i = 0 To ListView5.Items.Count - 1 Step 1
            If (ListView5.Items.Item(i).Checked) Then  '任务勾选删除
                ' Each command runs on the connection that owns the open transaction, so all
                ' the deletions take effect together at Commit.
                Dim cmd As New SQLiteCommand(conn1)
                cmd.CommandText = "delete from histry where ID=@id"
                cmd.Parameters.AddWithValue("@id", Me.ListView5.Items.Item(i).SubItems(1).Text)
                cmd.ExecuteNonQuery()
            End If
            ' DoEvents keeps the form responsive on long lists, and it runs for every row,
            ' ticked or not.
            Application.DoEvents()
        Next
        trans.Commit()

        conn1.Close()
        ' The list is reloaded only after the commit and close, so it shows the stored state.
        loadlistview5()
        Exit Sub
' Any runtime error in the block jumps here. The open transaction is rolled back and the
' connection closed, one generic message is shown, and the list is not reloaded.
ll:
        If trans IsNot Nothing Then trans.Rollback()
        conn1.Close()
        If Err.Number <> 0 Then
            MsgBox("删除出错", MsgBoxStyle.OkOnly, "提示")

        End If
    End Sub

    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ll
        Dim conn1 As New SQLiteConnection("Data Source=" + Application.StartupPath + "\task.db") 'conn 
        conn1.Open()
        Dim cmd As New SQLiteCommand(conn1)
        ' The always-true WHERE clause removes every row in histry, with no explicit
        ' transaction.
        cmd.CommandText = "delete from histry where 1=1"
        cmd.ExecuteNonQuery()
        conn1.Close()
        loadlistview5()
        Exit Sub
ll:
        conn1.Close()
        If Err.Number <> 0 Then
            MsgBox("删除出错", MsgBoxStyle.OkOnly, "提示")

        End If

    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' The handler reacts to Click rather than CheckedChanged, so setting Checked from code
    ''' does not tick or untick the rows. With an empty list, neither loop runs.
    ''' </summary>
    Private Sub CheckBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim i As Integer
        If CheckBox7.Checked Then
            '选择全部
            For i = 0 To ListView5.Items.Count - 1 Step 1
                ListView5.Items.Item(i).Checked = True
            Next
        Else
            For i = 0 To ListView5.Items.Count - 1 Step 1
                ListView5.Items.Item(i).Checked = False
            Next
        End If
    End Sub

    Private Sub Button2_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ll
        Dim txt As String
        Dim conn1 As New SQLiteConnection("Data Source=" + Application.StartupPath + "\task.db") 'conn 
        conn1.Open()
        Dim cmd As New SQLiteCommand(conn1)
        ' Only mailbox rows whose status equals this exact text are exported, and from each
        ' row only column index 1 is written.
        cmd.CommandText = "select * from mailbox where status='发送成功'"
        Dim dr As SQLiteDataReader = cmd.ExecuteReader()
        While dr.Read()
            txt = dr(1).ToString
            ' The True flag appends to success.txt instead of replacing it, so exporting twice
            ' writes the same addresses twice. The file is opened again for every row.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\success.txt", txt & vbCrLf, True)


        End While
        dr.Close()
        conn1.Close()
        MsgBox("导出成功", MsgBoxStyle.OkOnly, "提示")
        Exit Sub
' Errors from opening, reading or writing land here. Lines already appended stay in the file.
ll:
        If dr IsNot Nothing Then dr.Close()
        conn1.Close()
        If Err.Number <> 0 Then
            MsgBox("导出出错", MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    ''' <summary>
    ''' Every account figure is kept as a String, so arithmetic or comparison needs an explicit
    ''' conversion.
    ''' </summary>
    Public Structure Employee
        Public quota As String
        Public usedQuota As String
        Public reputation As String
        Public balance As String
        Public avaliableBalance As String
        Public userName As String
        Public accountType As String
        Public regTime As String
    End Structure

    ''' <summary>
    ''' ListBoxCallBack and SetListBoxCallBack have identical signatures, but a delegate of one
    ''' type cannot be assigned to a variable of the other.
    ''' </summary>
    Public Delegate Sub ListBoxCallBack(ByVal tom As String, ByVal id As String, ByVal title As String, ByVal keys As String, ByVal YesOrNo As Boolean)
    Public Delegate Sub SetListBoxCallBack(ByVal tom As String, ByVal id As String, ByVal title As String, ByVal keys As String, ByVal YesOrNo As Boolean)
    Public Delegate Sub jieshule(ByVal YesOrNo As Boolean)

End Class
