' Stand-in for the map engine's symbols (namespace MapSuite) that the forms of 004_SampleApps
' call. Each symbol draws a shape already turned into screen points; a symbol whose style is a
' custom one is drawn by its CustomDraw handlers alone.
Imports System.Drawing.Drawing2D

Namespace MapSuite

    Public Enum StyleType
        Solid
        Custom
        Texture
    End Enum

    Public Enum PointStyleEnum
        Circle
        Star
        Plus
        Custom
        CustomStyle
        BitMap
        ImageStyle
    End Enum

    Public MustInherit Class BaseSymbol
        Public XOffset As Single
        Public YOffset As Single
    End Class

    Public Class SymbolCollection
        Inherits List(Of BaseSymbol)
    End Class

    Public Class AreaSymbol
        Inherits BaseSymbol

        Public Pen As Pen
        Public Brush As Brush
        Private mStyle As StyleType = StyleType.Solid

        Public Event CustomDraw(ByVal g As Graphics, ByVal PointFArray As ArrayList, ByVal RectangleF As RectangleF, ByVal AreaSymbol As AreaSymbol)

        Public Sub New(ByVal Style As StyleType)
            mStyle = Style
        End Sub

        Public Sub New(ByVal Pen As Pen, ByVal Brush As Brush)
            Me.Pen = Pen
            Me.Brush = Brush
        End Sub

        Public Sub New(ByVal Pen As Pen, ByVal Brush As Brush, ByVal XOffset As Single, ByVal YOffset As Single)
            Me.New(Pen, Brush)
            Me.XOffset = XOffset
            Me.YOffset = YOffset
        End Sub

        ''' <summary>Fills and outlines the rings (outer ring and holes) given in screen points.</summary>
        Friend Sub Draw(ByVal g As Graphics, ByVal Rings As List(Of PointF()))
            Dim path As New GraphicsPath(FillMode.Alternate)
            Dim rings2 As New ArrayList
            For Each ring As PointF() In Rings
                Dim moved(ring.Length - 1) As PointF
                For i As Integer = 0 To ring.Length - 1
                    moved(i) = New PointF(ring(i).X + XOffset, ring(i).Y + YOffset)
                Next
                If moved.Length > 2 Then path.AddPolygon(moved)
                rings2.Add(moved)
            Next
            If mStyle = StyleType.Solid Then
                If Brush IsNot Nothing Then g.FillPath(Brush, path)
                If Pen IsNot Nothing Then g.DrawPath(Pen, path)
            End If
            If CustomDrawEvent IsNot Nothing Then RaiseEvent CustomDraw(g, rings2, path.GetBounds(), Me)
            path.Dispose()
        End Sub
    End Class

    Public Class LineSymbol
        Inherits BaseSymbol

        Public Pen As Pen

        Public Sub New(ByVal Pen As Pen)
            Me.Pen = Pen
        End Sub

        Friend Sub Draw(ByVal g As Graphics, ByVal Lines As List(Of PointF()))
            For Each line As PointF() In Lines
                If line.Length > 1 Then g.DrawLines(Pen, line)
            Next
        End Sub
    End Class

    Public Class PointSymbol
        Inherits BaseSymbol

        Public Style As PointStyleEnum
        Public Pen As Pen
        Public Brush As Brush
        Public Size As Single = 8
        Public BitMap As Bitmap

        Public Event CustomDraw(ByVal g As Graphics, ByVal PointF As PointF, ByVal PointSymbol As PointSymbol)

        Public Sub New(ByVal Style As PointStyleEnum)
            Me.Style = Style
            Pen = New Pen(Color.Black)
            Brush = New SolidBrush(Color.Black)
        End Sub

        Public Sub New(ByVal Style As PointStyleEnum, ByVal Pen As Pen, ByVal Brush As Brush, ByVal Size As Single)
            Me.Style = Style
            Me.Pen = Pen
            Me.Brush = Brush
            Me.Size = Size
        End Sub

        Public Sub New(ByVal Style As PointStyleEnum, ByVal Pen As Pen, ByVal Brush As Brush, ByVal Size As Single, ByVal XOffset As Single, ByVal YOffset As Single, ByVal Rotation As Single)
            Me.New(Style, Pen, Brush, Size)
            Me.XOffset = XOffset
            Me.YOffset = YOffset
        End Sub

        Public Sub New(ByVal BitMap As Bitmap)
            Style = PointStyleEnum.BitMap
            Me.BitMap = BitMap
        End Sub

        Friend Sub Draw(ByVal g As Graphics, ByVal Point As PointF)
            Dim p As New PointF(Point.X + XOffset, Point.Y + YOffset)
            Dim h As Single = Size / 2
            Select Case Style
                Case PointStyleEnum.Circle, PointStyleEnum.CustomStyle
                    g.FillEllipse(Brush, p.X - h, p.Y - h, Size, Size)
                    g.DrawEllipse(Pen, p.X - h, p.Y - h, Size, Size)
                Case PointStyleEnum.Plus
                    Dim w As Single = Size / 6
                    Dim plus As New GraphicsPath(FillMode.Winding)
                    plus.AddRectangle(New RectangleF(p.X - h, p.Y - w, Size, 2 * w))
                    plus.AddRectangle(New RectangleF(p.X - w, p.Y - h, 2 * w, Size))
                    g.FillPath(Brush, plus)
                    g.DrawPath(Pen, plus)
                Case PointStyleEnum.Star
                    Dim star(9) As PointF
                    For i As Integer = 0 To 9
                        Dim radius As Double = h * 0.4
                        If i Mod 2 = 0 Then radius = h
                        Dim angle As Double = Math.PI / 2 + i * Math.PI / 5
                        star(i) = New PointF(CSng(p.X + radius * Math.Cos(angle)), CSng(p.Y - radius * Math.Sin(angle)))
                    Next
                    g.FillPolygon(Brush, star)
                    g.DrawPolygon(Pen, star)
                Case PointStyleEnum.BitMap, PointStyleEnum.ImageStyle
                    If BitMap IsNot Nothing Then g.DrawImage(BitMap, p.X - BitMap.Width / 2.0F, p.Y - BitMap.Height / 2.0F, BitMap.Width, BitMap.Height)
            End Select
            If CustomDrawEvent IsNot Nothing Then RaiseEvent CustomDraw(g, p, Me)
        End Sub
    End Class

    Public Class TextSymbol
        Inherits BaseSymbol

        Public Font As Font = New Font("Arial", 8)
        Public Brush As Brush = New SolidBrush(Color.Black)
        Public PointSymbol As PointSymbol
        Public HasMask As Boolean
        Public Mask As AreaSymbol
        Private mStyle As StyleType = StyleType.Solid

        Public Event CustomDraw(ByVal g As Graphics, ByVal PointFArray As ArrayList, ByVal X As Single, ByVal Y As Single, ByVal TextSymbol As TextSymbol, ByVal Text As String)

        Public Sub New()
        End Sub

        Public Sub New(ByVal Style As StyleType)
            mStyle = Style
        End Sub

        Public Sub New(ByVal Font As Font, ByVal Brush As Brush)
            Me.Font = Font
            Me.Brush = Brush
        End Sub

        Public Sub New(ByVal Font As Font, ByVal Brush As Brush, ByVal XOffset As Single, ByVal YOffset As Single)
            Me.New(Font, Brush)
            Me.XOffset = XOffset
            Me.YOffset = YOffset
        End Sub

        ''' <summary>Draws the icon, the mask and the text at the screen position of a label.</summary>
        Friend Sub Draw(ByVal g As Graphics, ByVal Text As String, ByVal Position As PointF)
            If PointSymbol IsNot Nothing Then PointSymbol.Draw(g, Position)
            Dim x As Single = Position.X + XOffset
            Dim y As Single = Position.Y + YOffset
            If mStyle = StyleType.Solid Then
                If HasMask AndAlso Mask IsNot Nothing Then
                    Dim size As SizeF = g.MeasureString(Text, Font)
                    Mask.Draw(g, New List(Of PointF()) From {New PointF() {New PointF(x, y), New PointF(x + size.Width, y), New PointF(x + size.Width, y + size.Height), New PointF(x, y + size.Height)}})
                End If
                g.DrawString(Text, Font, Brush, x, y)
            End If
            If CustomDrawEvent IsNot Nothing Then RaiseEvent CustomDraw(g, New ArrayList From {New PointF() {Position}}, x, y, Me, Text)
        End Sub
    End Class

    Public Class TextSymbolCollection
        Inherits List(Of TextSymbol)
    End Class

End Namespace
