' Stands in for Bunifu.Framework.UI.BunifuThinButton2 (Bunifu UI WinForms): a clickable rounded
' button that draws ButtonText in its idle colours, or its active ones while the mouse is over it.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Bunifu.Framework.UI

    Public Class BunifuThinButton2
        Inherits UserControl

        Private _activo As Boolean
        Private _texto As String = "ThinButton"
        Private _align As ContentAlignment = ContentAlignment.MiddleCenter

        Public Property ActiveBorderThickness As Integer = 1
        Public Property ActiveCornerRadius As Integer = 20
        Public Property ActiveFillColor As Color = Color.SeaGreen
        Public Property ActiveForecolor As Color = Color.White
        Public Property ActiveLineColor As Color = Color.SeaGreen
        Public Property IdleBorderThickness As Integer = 1
        Public Property IdleCornerRadius As Integer = 20
        Public Property IdleFillColor As Color = Color.White
        Public Property IdleForecolor As Color = Color.SeaGreen
        Public Property IdleLineColor As Color = Color.SeaGreen

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Property ButtonText As String
            Get
                Return _texto
            End Get
            Set(value As String)
                _texto = value
                Invalidate()
            End Set
        End Property

        Public Property TextAlign As ContentAlignment
            Get
                Return _align
            End Get
            Set(value As ContentAlignment)
                _align = value
                Invalidate()
            End Set
        End Property

        Private Sub Activar(valor As Boolean)
            _activo = valor
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            Activar(True)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            Activar(False)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Activar(True)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim grosor As Integer = If(_activo, ActiveBorderThickness, IdleBorderThickness)
            Dim radio As Integer = If(_activo, ActiveCornerRadius, IdleCornerRadius)
            Dim r As New Rectangle(grosor \ 2, grosor \ 2, Width - grosor - 1, Height - grosor - 1)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Using p As GraphicsPath = BunifuElipse.Redondeado(r, radio),
                  relleno As New SolidBrush(If(_activo, ActiveFillColor, IdleFillColor)),
                  linea As New Pen(If(_activo, ActiveLineColor, IdleLineColor), grosor)
                g.FillPath(relleno, p)
                If grosor > 0 Then g.DrawPath(linea, p)
            End Using
            Dim fmt As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
            Select Case _align
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    fmt = fmt Or TextFormatFlags.Left
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    fmt = fmt Or TextFormatFlags.Right
                Case Else
                    fmt = fmt Or TextFormatFlags.HorizontalCenter
            End Select
            Select Case _align
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    fmt = fmt Or TextFormatFlags.Top
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    fmt = fmt Or TextFormatFlags.Bottom
                Case Else
                    fmt = fmt Or TextFormatFlags.VerticalCenter
            End Select
            TextRenderer.DrawText(g, _texto, Font, r, If(_activo, ActiveForecolor, IdleForecolor), fmt)
        End Sub

    End Class

End Namespace
