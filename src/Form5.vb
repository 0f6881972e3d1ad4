Imports System.Data.SQLite

''' <summary>
''' Edit template: the fields of Form4, filled from content row nid and saved back into it.
''' </summary>
Public Class Form5
    Inherits Form4

    Public Sub New()
        MyBase.New()
        Me.Text = "编辑模板"
        AddHandler Me.Load, AddressOf Me.Form5_Load
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim m_sqlconnection As New SQLiteConnection("Data Source=" & Application.StartupPath & "\task.db")
        m_sqlconnection.Open()
        Dim m_sqlcmd As New SQLiteCommand("select title,content from content where id=@id", m_sqlconnection)
        m_sqlcmd.Parameters.AddWithValue("@id", nid)
        Dim m_dbdatareader As SQLiteDataReader = m_sqlcmd.ExecuteReader()
        If m_dbdatareader.Read() Then
            Me.TextBox1.Text = m_dbdatareader(0).ToString
            Me.TextBox2.Text = m_dbdatareader(1).ToString
        End If
        m_dbdatareader.Close()
        m_sqlconnection.Close()
    End Sub

    Protected Overrides Sub SetCommand(ByVal m_sqlcmd As SQLiteCommand)
        m_sqlcmd.CommandText = "update content set title=@title,content=@content where id=@id"
        m_sqlcmd.Parameters.AddWithValue("@id", nid)
    End Sub
End Class
