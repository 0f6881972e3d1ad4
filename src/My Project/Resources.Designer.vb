Namespace My.Resources

    ''' <summary>
    ''' The images of the title bar and the tab row, embedded as PNG files from the Resources folder.
    ''' </summary>
    Friend Module Resources

        Private Function GetImage(ByVal name As String) As System.Drawing.Bitmap
            Return New System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream(name & ".png"))
        End Function

        Friend ReadOnly Property zuixiao() As System.Drawing.Bitmap
            Get
                Return GetImage("zuixiao")
            End Get
        End Property

        Friend ReadOnly Property zuixiao_1() As System.Drawing.Bitmap
            Get
                Return GetImage("zuixiao_1")
            End Get
        End Property

        Friend ReadOnly Property guanbi() As System.Drawing.Bitmap
            Get
                Return GetImage("guanbi")
            End Get
        End Property

        Friend ReadOnly Property guanbi_1() As System.Drawing.Bitmap
            Get
                Return GetImage("guanbi_1")
            End Get
        End Property

        Friend ReadOnly Property _01() As System.Drawing.Bitmap
            Get
                Return GetImage("_01")
            End Get
        End Property

        Friend ReadOnly Property _01_1() As System.Drawing.Bitmap
            Get
                Return GetImage("_01_1")
            End Get
        End Property

        Friend ReadOnly Property _01_2() As System.Drawing.Bitmap
            Get
                Return GetImage("_01_2")
            End Get
        End Property

        Friend ReadOnly Property _02() As System.Drawing.Bitmap
            Get
                Return GetImage("_02")
            End Get
        End Property

        Friend ReadOnly Property _02_1() As System.Drawing.Bitmap
            Get
                Return GetImage("_02_1")
            End Get
        End Property

        Friend ReadOnly Property _02_2() As System.Drawing.Bitmap
            Get
                Return GetImage("_02_2")
            End Get
        End Property

        Friend ReadOnly Property _03() As System.Drawing.Bitmap
            Get
                Return GetImage("_03")
            End Get
        End Property

        Friend ReadOnly Property _03_1() As System.Drawing.Bitmap
            Get
                Return GetImage("_03_1")
            End Get
        End Property

        Friend ReadOnly Property _03_2() As System.Drawing.Bitmap
            Get
                Return GetImage("_03_2")
            End Get
        End Property

        Friend ReadOnly Property _04() As System.Drawing.Bitmap
            Get
                Return GetImage("_04")
            End Get
        End Property

        Friend ReadOnly Property _04_1() As System.Drawing.Bitmap
            Get
                Return GetImage("_04_1")
            End Get
        End Property

        Friend ReadOnly Property _04_2() As System.Drawing.Bitmap
            Get
                Return GetImage("_04_2")
            End Get
        End Property

        Friend ReadOnly Property _052() As System.Drawing.Bitmap
            Get
                Return GetImage("_052")
            End Get
        End Property

        Friend ReadOnly Property _05_11() As System.Drawing.Bitmap
            Get
                Return GetImage("_05_11")
            End Get
        End Property

        Friend ReadOnly Property _05_21() As System.Drawing.Bitmap
            Get
                Return GetImage("_05_21")
            End Get
        End Property

        Friend ReadOnly Property _05_22() As System.Drawing.Bitmap
            Get
                Return GetImage("_05_22")
            End Get
        End Property
    End Module
End Namespace
