' Stands in for the Excel object model of Microsoft.Office.Interop.Excel (Application, Workbooks,
' Workbook, Worksheets): workbooks are kept in memory and written or read as .xlsx by ClosedXML.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks()
        ' No window is shown; the value is only kept.
        Public Property Visible As Boolean
        ' There are no prompts to show; the value is only kept.
        Public Property DisplayAlerts As Boolean

        ' Ends the instance: its workbooks are dropped from memory unsaved.
        Public Sub Quit()
            Workbooks.Cerrar()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly _libros As New List(Of Workbook)

        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim xl As New XLWorkbook()
            xl.AddWorksheet("Hoja1")
            Dim libro As New Workbook(xl)
            _libros.Add(libro)
            Return libro
        End Function

        Public Function Open(Filename As String) As Workbook
            Dim libro As New Workbook(New XLWorkbook(Filename))
            _libros.Add(libro)
            Return libro
        End Function

        Friend Sub Cerrar()
            For Each libro In _libros
                libro.Libro.Dispose()
            Next
            _libros.Clear()
        End Sub
    End Class

    Public Class Workbook
        Friend ReadOnly Libro As XLWorkbook

        Friend Sub New(xl As XLWorkbook)
            Libro = xl
            Worksheets = New Worksheets(Me)
        End Sub

        Public ReadOnly Property Worksheets As Worksheets
    End Class

    Public Class Worksheets
        Private ReadOnly _libro As Workbook

        Friend Sub New(libro As Workbook)
            _libro = libro
        End Sub

        ' By name or by 1-based position; an unknown sheet throws.
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then Return New Worksheet(_libro, _libro.Libro.Worksheet(CStr(Index)))
                Return New Worksheet(_libro, _libro.Libro.Worksheet(CInt(Index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly _libro As Workbook
        Friend ReadOnly Hoja As IXLWorksheet

        Friend Sub New(libro As Workbook, hoja As IXLWorksheet)
            _libro = libro
            Me.Hoja = hoja
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Hoja, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Cells
            End Get
        End Property

        Public Sub SaveAs(Filename As String)
            _libro.Libro.SaveAs(Filename)
        End Sub
    End Class

End Namespace
