' Stand-in for the Windows DLL user32 (GetClassLong, SetClassLong), which is not to be had here:
' it keeps the class style of each window handle in memory.
Public Module user32
    Public Const GCL_STYLE As Integer = -26
    Public Const CS_DROPSHADOW As Integer = &H20000

    Private ReadOnly styles As New Dictionary(Of IntPtr, Integer)

    Public Function GetClassLong(ByVal hwnd As IntPtr, ByVal nIndex As Integer) As Integer
        Dim style As Integer
        styles.TryGetValue(hwnd, style)
        Return style
    End Function

    Public Function SetClassLong(ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
        SetClassLong = GetClassLong(hwnd, nIndex)
        styles(hwnd) = dwNewLong
    End Function
End Module
