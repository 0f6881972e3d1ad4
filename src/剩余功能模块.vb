Namespace 剩余功能模块

    ''' <summary>
    ''' What all the forms share: the active tab, the logged-in user, the licence failure count,
    ''' the template being edited and whether a send run is going.
    ''' </summary>
    Public Module Module1
        Public dingwei As String
        Public uname As String
        Public logintime As String
        Public errnum As Integer
        Public nid As Integer
        Public isworking As Boolean

        ''' <summary>
        ''' Turns a reply's raw bytes into text, decoded as UTF-8 like gethtml and senddata do.
        ''' </summary>
        Public Function BytesToBstr(ByVal bytes) As String
            BytesToBstr = System.Text.Encoding.GetEncoding("utf-8").GetString(bytes)
        End Function
    End Module
End Namespace
