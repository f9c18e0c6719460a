' Stands in for Bunifu.Framework.UI.BunifuElipse (Bunifu UI WinForms): a component that rounds
' the corners of its TargetControl by ElipseRadius.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Bunifu.Framework.UI

    Public Class BunifuElipse
        Inherits Component

        Private _radius As Integer = 5
        Private _target As Control

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ElipseRadius As Integer
            Get
                Return _radius
            End Get
            Set(value As Integer)
                _radius = value
                Aplicar()
            End Set
        End Property

        Public Property TargetControl As Control
            Get
                Return _target
            End Get
            Set(value As Control)
                If _target IsNot Nothing Then RemoveHandler _target.SizeChanged, AddressOf Target_SizeChanged
                _target = value
                If _target IsNot Nothing Then AddHandler _target.SizeChanged, AddressOf Target_SizeChanged
                Aplicar()
            End Set
        End Property

        Private Sub Target_SizeChanged(sender As Object, e As EventArgs)
            Aplicar()
        End Sub

        Private Sub Aplicar()
            If _target Is Nothing OrElse _target.Width <= 0 OrElse _target.Height <= 0 Then Return
            _target.Region = New Region(Redondeado(New Rectangle(0, 0, _target.Width, _target.Height), _radius))
        End Sub

        Friend Shared Function Redondeado(r As Rectangle, diametro As Integer) As GraphicsPath
            Dim p As New GraphicsPath()
            Dim d As Integer = Math.Min(diametro, Math.Min(r.Width, r.Height))
            If d <= 0 Then
                p.AddRectangle(r)
                Return p
            End If
            p.AddArc(r.X, r.Y, d, d, 180, 90)
            p.AddArc(r.Right - d, r.Y, d, d, 270, 90)
            p.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
            p.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
            p.CloseFigure()
            Return p
        End Function

    End Class

End Namespace
