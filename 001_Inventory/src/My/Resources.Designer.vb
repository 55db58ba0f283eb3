Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The images the forms name through My.Resources. Each is a PNG of src/My/Resources, embedded
    ''' as My.Resources.&lt;name&gt;.png; the files shipped are blank 16 x 16 placeholders.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private Function Image(ByVal name As String) As Global.System.Drawing.Bitmap
            Dim s As Global.System.IO.Stream = GetType(Resources).Assembly.GetManifestResourceStream("My.Resources." & name & ".png")
            If s Is Nothing Then Return Nothing
            Using s
                Return New Global.System.Drawing.Bitmap(New Global.System.Drawing.Bitmap(s))
            End Using
        End Function

        Friend ReadOnly Property deletebtn() As Global.System.Drawing.Bitmap
            Get
                Return Image("deletebtn")
            End Get
        End Property

        Friend ReadOnly Property Exit_ico() As Global.System.Drawing.Bitmap
            Get
                Return Image("Exit_ico")
            End Get
        End Property

        Friend ReadOnly Property lb() As Global.System.Drawing.Bitmap
            Get
                Return Image("lb")
            End Get
        End Property

        Friend ReadOnly Property lb1() As Global.System.Drawing.Bitmap
            Get
                Return Image("lb1")
            End Get
        End Property

        Friend ReadOnly Property NewDoc_ico() As Global.System.Drawing.Bitmap
            Get
                Return Image("NewDoc_ico")
            End Get
        End Property

        Friend ReadOnly Property Print_icon() As Global.System.Drawing.Bitmap
            Get
                Return Image("Print_icon")
            End Get
        End Property

        Friend ReadOnly Property Save_Ico() As Global.System.Drawing.Bitmap
            Get
                Return Image("Save_Ico")
            End Get
        End Property

        Friend ReadOnly Property Serch_ico() As Global.System.Drawing.Bitmap
            Get
                Return Image("Serch_ico")
            End Get
        End Property

        Friend ReadOnly Property titbar() As Global.System.Drawing.Bitmap
            Get
                Return Image("titbar")
            End Get
        End Property
    End Module
End Namespace
