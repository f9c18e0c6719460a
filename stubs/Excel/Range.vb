' Stands in for Microsoft.Office.Interop.Excel.Range, Font and Interior: a block of cells of a
' ClosedXML worksheet, addressed like Excel (Item(row, column) or Item(n) counted row by row).
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Range
        Private ReadOnly _hoja As IXLWorksheet
        Private ReadOnly _f1, _c1, _f2, _c2 As Integer

        Friend Sub New(hoja As IXLWorksheet, f1 As Integer, c1 As Integer, f2 As Integer, c2 As Integer)
            _hoja = hoja
            _f1 = f1 : _c1 = c1 : _f2 = f2 : _c2 = c2
        End Sub

        Private ReadOnly Property Rango As IXLRange
            Get
                Return _hoja.Range(_f1, _c1, _f2, _c2)
            End Get
        End Property

        ' Cells(r, c) is the cell at row r, column c of this range; Cells(n) is its n-th cell,
        ' counted across the range's width and then down.
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim f, c As Integer
                If ColumnIndex Is Nothing Then
                    Dim ancho As Integer = _c2 - _c1 + 1
                    f = _f1 + (CInt(RowIndex) - 1) \ ancho
                    c = _c1 + (CInt(RowIndex) - 1) Mod ancho
                Else
                    f = _f1 + CInt(RowIndex) - 1
                    c = _c1 + CInt(ColumnIndex) - 1
                End If
                Return New Range(_hoja, f, c, f, c)
            End Get
            Set(value As Object)
                CType(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        ' A cell formatted as text ("@") keeps what is written as text, as Excel does.
        Public Property Value As Object
            Get
                Return _hoja.Cell(_f1, _c1).Value
            End Get
            Set(value As Object)
                For Each celda As IXLCell In Rango.Cells()
                    If value Is Nothing OrElse IsDBNull(value) Then
                        celda.Clear(XLClearOptions.Contents)
                    ElseIf celda.Style.NumberFormat.Format = "@" Then
                        celda.SetValue(CStr(value))
                        celda.DataType = XLDataType.Text
                    Else
                        celda.Value = value
                    End If
                Next
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Rango.Style.Font)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Rango.Style.Fill)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                Return Rango.Style.NumberFormat.Format
            End Get
            Set(value As Object)
                Rango.Style.NumberFormat.Format = CStr(value)
            End Set
        End Property

        ' Excel's XlHAlign values: 1 general, 2 left, 3 center, 4 right, 5 fill, 6 justify,
        ' 7 center across selection, and the xlLeft/xlCenter/xlRight/xlJustify constants.
        Public WriteOnly Property HorizontalAlignment As Object
            Set(value As Object)
                Dim a As XLAlignmentHorizontalValues
                Select Case CInt(value)
                    Case 2, -4131 : a = XLAlignmentHorizontalValues.Left
                    Case 3, -4108 : a = XLAlignmentHorizontalValues.Center
                    Case 4, -4152 : a = XLAlignmentHorizontalValues.Right
                    Case 5 : a = XLAlignmentHorizontalValues.Fill
                    Case 6, -4130 : a = XLAlignmentHorizontalValues.Justify
                    Case 7 : a = XLAlignmentHorizontalValues.CenterContinuous
                    Case -4117 : a = XLAlignmentHorizontalValues.Distributed
                    Case Else : a = XLAlignmentHorizontalValues.General
                End Select
                Rango.Style.Alignment.Horizontal = a
            End Set
        End Property

        Public Function Activate() As Object
            _hoja.Cell(_f1, _c1).SetActive()
            Return True
        End Function

        ' Fits the width of every used column of the range to its contents.
        Public Function AutoFit() As Object
            For Each col As IXLColumn In _hoja.ColumnsUsed()
                If col.ColumnNumber() >= _c1 AndAlso col.ColumnNumber() <= _c2 Then col.AdjustToContents()
            Next
            Return True
        End Function

        ' A System.Drawing.Color, or an Excel colour number (red + green * 256 + blue * 65536).
        Friend Shared Function Colour(value As Object) As XLColor
            If TypeOf value Is System.Drawing.Color Then Return XLColor.FromColor(CType(value, System.Drawing.Color))
            Dim n As Integer = CInt(value)
            Return XLColor.FromArgb(n And &HFF, (n >> 8) And &HFF, (n >> 16) And &HFF)
        End Function
    End Class

    Public Class Font
        Private ReadOnly _f As IXLFont

        Friend Sub New(f As IXLFont)
            _f = f
        End Sub

        Public Property Bold As Object
            Get
                Return _f.Bold
            End Get
            Set(value As Object)
                _f.Bold = CBool(value)
            End Set
        End Property

        Public Property Size As Object
            Get
                Return _f.FontSize
            End Get
            Set(value As Object)
                _f.FontSize = CDbl(value)
            End Set
        End Property

        Public Property Name As Object
            Get
                Return _f.FontName
            End Get
            Set(value As Object)
                _f.FontName = CStr(value)
            End Set
        End Property

        Public WriteOnly Property Color As Object
            Set(value As Object)
                _f.FontColor = Range.Colour(value)
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _r As IXLFill

        Friend Sub New(r As IXLFill)
            _r = r
        End Sub

        Public WriteOnly Property Color As Object
            Set(value As Object)
                _r.BackgroundColor = Range.Colour(value)
            End Set
        End Property
    End Class

End Namespace
