' Stand-in for Microsoft Excel's interop types, which can't be had here. A workbook holds one
' worksheet, and SaveAs writes its cells as plain text: one sheet row a line from row 1, the cells
' of a row separated by tabs.
Imports System.IO

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Property DisplayAlerts As Boolean = True

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public Sub Quit()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Return New Workbook
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly Sheet As New Worksheet

        Public ReadOnly Property Worksheets(ByVal Index As Integer) As Worksheet
            Get
                If Index <> 1 Then Throw New ArgumentOutOfRangeException(NameOf(Index))
                Return Sheet
            End Get
        End Property

        Public Sub Close()
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly Values As New Dictionary(Of (Row As Integer, Column As Integer), Object)

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 0, 0)
            End Get
        End Property

        ''' <summary>Writes the sheet to the file as tab-separated text, replacing a file of that name.</summary>
        Public Sub SaveAs(ByVal Filename As String)
            Dim LastRow As Integer = Values.Keys.Select(Function(Cell) Cell.Row).DefaultIfEmpty(0).Max
            Dim Lines As New List(Of String)
            For Row As Integer = 1 To LastRow
                Dim ThisRow As Integer = Row
                Dim LastColumn As Integer = Values.Keys.Where(Function(Cell) Cell.Row = ThisRow).Select(Function(Cell) Cell.Column).DefaultIfEmpty(0).Max
                Lines.Add(String.Join(vbTab, Enumerable.Range(1, LastColumn).Select(Function(Column) CStr(Cells(ThisRow, Column).Value))))
            Next
            File.WriteAllLines(Filename, Lines)
        End Sub
    End Class

    ''' <summary>A cell, or with row and column 0 all the sheet's cells.</summary>
    Public Class Range
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly Row, Column As Integer

        Friend Sub New(ByVal Sheet As Worksheet, ByVal Row As Integer, ByVal Column As Integer)
            Me.Sheet = Sheet
            Me.Row = Row
            Me.Column = Column
        End Sub

        Default Public ReadOnly Property Item(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                Return New Range(Sheet, RowIndex, ColumnIndex)
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim Result As Object = Nothing
                Sheet.Values.TryGetValue((Row, Column), Result)
                Return Result
            End Get
            Set(ByVal NewValue As Object)
                Sheet.Values((Row, Column)) = NewValue
            End Set
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Column widths mean nothing in a text file.</summary>
        Public Sub AutoFit()
        End Sub
    End Class

End Namespace
