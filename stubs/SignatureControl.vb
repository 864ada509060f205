' Stand-in for the handheld's signature-capture control
' (HandHeldProducts.Embedded.SignatureUserControl.SignatureControl).
' Here it is a plain control that records the strokes drawn on it with the mouse and paints them
' with PenColor. IsValid is True once there is a stroke; Clear forgets them; SaveImage writes the
' drawing (white background, the strokes, the control's size) to a file in the format asked, and
' names an extensionless file "<name>.jpg" whatever the format, because every report links the
' signature and Upload sends it under that name (browsers show a BMP or GIF by its content). The
' other properties the designers set are kept but draw nothing (the forms turn guide, logo, prompt
' and line off).

Imports System.Drawing.Imaging

Namespace HandHeldProducts.Embedded.SignatureUserControl

    Public Class SignatureControl
        Inherits UserControl

        Public Enum Alignment
            BottomLeft = 0
            BottomRight = 1
            Center = 2
        End Enum

        ''' <summary>
        ''' The file format for SaveImage. The program passes Bmp, Gif and 0.
        ''' </summary>
        Public Enum ImgFormat
            Jpeg = 0
            Bmp = 1
            Gif = 2
        End Enum

        Private ReadOnly _strokes As New List(Of List(Of Point))()
        Private _current As List(Of Point)

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Public Property BorderColor As Color = Color.Black
        Public Property GuideColor As Color = Color.Black
        Public Property GuideFont As Font
        Public Property GuideLocation As Point
        Public Property GuideText As String = ""
        Public Property HorizLineLocation As Point
        Public Property HorizLineSize As Size
        Public Property HorizLineVisible As Boolean
        Public Property Logo As Image
        Public Property LogoLocation As Point
        Public Property OverlayAlignment As Alignment
        Public Property OverlayText As String = ""
        Public Property Prompt As String = ""
        Public Property PromptFont As Font
        Public Property PromptLocation As Point
        Public Property PromptShowAlways As Boolean
        Public Property ShowGuide As Boolean
        Public Property ShowLogo As Boolean
        Public Property DrawUpsideDown As Boolean

        Private _penColor As Color = Color.Black
        Public Property PenColor As Color
            Get
                Return _penColor
            End Get
            Set(value As Color)
                _penColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>True once at least one stroke has been drawn since the last Clear.</summary>
        Public ReadOnly Property IsValid As Boolean
            Get
                Return _strokes.Count > 0
            End Get
        End Property

        Public Sub Clear()
            _strokes.Clear()
            _current = Nothing
            Invalidate()
        End Sub

        ''' <summary>
        ''' Writes the drawing to <paramref name="path"/> (backslashes become slashes; when the name
        ''' has no extension, ".jpg" is added). Quality applies to Jpeg.
        ''' </summary>
        Public Function SaveImage(path As String, format As ImgFormat, quality As Integer) As Boolean
            Dim file As String = path.Replace("\"c, "/"c)
            If IO.Path.GetExtension(file) = "" Then
                file &= ".jpg"
            End If
            Using bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    DrawStrokes(g)
                End Using
                Select Case format
                    Case ImgFormat.Bmp
                        bmp.Save(file, ImageFormat.Bmp)
                    Case ImgFormat.Gif
                        bmp.Save(file, ImageFormat.Gif)
                    Case Else
                        Dim codec As ImageCodecInfo = Array.Find(ImageCodecInfo.GetImageEncoders(), Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
                        Using params As New EncoderParameters(1)
                            params.Param(0) = New EncoderParameter(Encoder.Quality, CLng(Math.Max(0, Math.Min(100, quality))))
                            bmp.Save(file, codec, params)
                        End Using
                End Select
            End Using
            Return True
        End Function

        Private Sub DrawStrokes(g As Graphics)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Using pen As New Pen(_penColor, 2)
                For Each stroke As List(Of Point) In _strokes
                    If stroke.Count = 1 Then
                        g.DrawRectangle(pen, stroke(0).X, stroke(0).Y, 1, 1)
                    Else
                        g.DrawLines(pen, stroke.ToArray())
                    End If
                Next
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            DrawStrokes(e.Graphics)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            _current = New List(Of Point) From {e.Location}
            _strokes.Add(_current)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _current Is Nothing OrElse (e.Button And MouseButtons.Left) = 0 Then Return
            _current.Add(e.Location)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _current = Nothing
        End Sub

    End Class

End Namespace
