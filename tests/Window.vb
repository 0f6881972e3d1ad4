Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window as the program starts it: the default instance of Form3 on a UI thread of its
''' own, with task.db made anew beside the runner, and helpers that act on it as a user does.
''' </summary>
Module Window
    Public MainForm As Form3
    Private ReadOnly Shown As New ManualResetEvent(False)

    Sub Start()
        SyncLock Shown
            If MainForm IsNot Nothing Then Return
            File.Delete(Application.StartupPath & "/task.db")
            Dim thread As New Thread(Sub()
                                         MainForm = My.MyProject.Forms.Form3
                                         AddHandler MainForm.Shown, Sub() Shown.Set()
                                         Application.Run(MainForm)
                                     End Sub)
            thread.IsBackground = True
            thread.Start()
            Shown.WaitOne()
        End SyncLock
    End Sub

    Sub Ui(ByVal action As MethodInvoker)
        MainForm.Invoke(action)
    End Sub

    ''' <summary>The dialog a click has opened: the default instance of the UI thread.</summary>
    Function Dialog(Of T As Form)(ByVal instance As Func(Of T)) As T
        Dialog = MainForm.Invoke(instance)
        Assert.True(Dialog.Visible)
    End Function

    ''' <summary>Raises a control's event (Click unless named) as the user's pointer does.</summary>
    Sub Raise(ByVal control As Control, Optional ByVal handler As String = "OnClick")
        Ui(Sub() control.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(EventArgs)}, Nothing).Invoke(control, {EventArgs.Empty}))
    End Sub

    ''' <summary>Ticks a "tick all" box from unticked, as a click does.</summary>
    Sub TickAll(ByVal box As CheckBox)
        Ui(Sub() box.Checked = False)
        Raise(box)
    End Sub

    ''' <summary>Does what a user does and returns the text of the message box shown, closing it.</summary>
    Function Answer(ByVal action As Action) As String
        Dim text As String = ""
        Dim closer As New Timers.Timer(300)
        AddHandler closer.Elapsed, Sub() MainForm.BeginInvoke(New MethodInvoker(
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If box.GetType().Name = "MessageBoxForm" AndAlso Not box.InvokeRequired Then
                        text = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)
                        box.Close()
                    End If
                Next
            End Sub))
        closer.Start()
        action()
        closer.Dispose()
        Return text
    End Function

    Function Query(ByVal sql As String) As Object
        Using connection As New SQLiteConnection("Data Source=" & Application.StartupPath & "/task.db")
            connection.Open()
            Return New SQLiteCommand(sql, connection).ExecuteScalar()
        End Using
    End Function

    Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        While Not done() AndAlso Now < until
            Thread.Sleep(100)
        End While
        Assert.True(done())
    End Sub

    Public ReadOnly Outbox As String = Application.StartupPath & "/outbox"

    ''' <summary>The messages in the stub server's outbox that hold the text.</summary>
    Function Mail(ByVal text As String) As String()
        Return Directory.GetFiles(Outbox).Select(Function(f) File.ReadAllText(f)).Where(Function(m) m.Contains(text)).ToArray()
    End Function

    ''' <summary>Two sending accounts, listed, and an empty outbox.</summary>
    Sub AddAccounts()
        Array.ForEach(Directory.GetFiles(Outbox), AddressOf File.Delete)
        Query("delete from amses")
        Query("insert into amses(keyid,key,email) values ('AKIDONE','secret+/1','one@sender.example'),('AKIDTWO','secret2','two@sender.example')")
        Raise(MainForm.Button14)
    End Sub
End Module
