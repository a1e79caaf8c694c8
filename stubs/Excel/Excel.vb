' Stand-in for Excel (CreateObject("Excel.Application") and its interop assembly
' Microsoft.Office.Interop.Excel), which is not on this machine. It reads real .xlsx and .xls
' workbooks through the ExcelDataReader package and serves only what the Import from Excel dialog
' (001_VelraLor) calls: Application.Quit, Workbooks.Open, Worksheets (Count, by 1-based index or
' by name), Close, Worksheet.Name and UsedRange, Range.Rows/Columns.Count, Range.Column and
' Range.Value (a 1-based Object(,) for more than one cell, the value for one; numbers as Double,
' empty cells as Nothing).
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports ExcelDataReader

Namespace Global.Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>
        ''' Nothing to end: this Excel is no process of its own, and it keeps no file open.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        ''' <summary>
        ''' Reads every sheet of the workbook; the file is not kept open.
        ''' </summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Dim oWorkbook As New Workbook
            Using oStream As FileStream = File.Open(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using oReader As IExcelDataReader = ExcelReaderFactory.CreateReader(oStream)
                    Do
                        Dim oCells As New List(Of Object())
                        Do While oReader.Read()
                            Dim oRow(oReader.FieldCount - 1) As Object
                            For i As Integer = 0 To oReader.FieldCount - 1
                                oRow(i) = NumberAsDouble(oReader.GetValue(i))
                            Next
                            oCells.Add(oRow)
                        Loop
                        oWorkbook.Worksheets.Add(New Worksheet(oReader.Name, oCells))
                    Loop While oReader.NextResult()
                End Using
            End Using
            Return oWorkbook
        End Function

        Private Shared Function NumberAsDouble(ByVal Value As Object) As Object
            If TypeOf Value Is String AndAlso CStr(Value) = String.Empty Then Return Nothing
            If Value IsNot Nothing AndAlso Not TypeOf Value Is String AndAlso Not TypeOf Value Is Boolean AndAlso
               Not TypeOf Value Is DateTime AndAlso TypeOf Value Is IConvertible Then Return Convert.ToDouble(Value)
            Return Value
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets

        Public Sub Close()
            Worksheets.Clear()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly mvarSheets As New List(Of Worksheet)

        Friend Sub Add(ByVal oSheet As Worksheet)
            mvarSheets.Add(oSheet)
        End Sub

        Friend Sub Clear()
            mvarSheets.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mvarSheets.Count
            End Get
        End Property

        ''' <summary>
        ''' A sheet by its 1-based position or by its name.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    Dim oSheet As Worksheet = mvarSheets.Find(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    Return oSheet
                End If
                Return mvarSheets(Convert.ToInt32(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly mvarCells As List(Of Object())

        Friend Sub New(ByVal SheetName As String, ByVal Cells As List(Of Object()))
            Name = SheetName
            mvarCells = Cells
        End Sub

        Public ReadOnly Property Name As String

        ''' <summary>
        ''' From the first to the last row and column that hold a value (A1 alone on an empty sheet).
        ''' </summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim FirstRow As Integer = Integer.MaxValue, LastRow As Integer = 0
                Dim FirstColumn As Integer = Integer.MaxValue, LastColumn As Integer = 0
                For RowIndex As Integer = 0 To mvarCells.Count - 1
                    For ColumnIndex As Integer = 0 To mvarCells(RowIndex).Length - 1
                        If mvarCells(RowIndex)(ColumnIndex) IsNot Nothing Then
                            FirstRow = Math.Min(FirstRow, RowIndex + 1) : LastRow = Math.Max(LastRow, RowIndex + 1)
                            FirstColumn = Math.Min(FirstColumn, ColumnIndex + 1) : LastColumn = Math.Max(LastColumn, ColumnIndex + 1)
                        End If
                    Next
                Next
                If LastRow = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, FirstRow, FirstColumn, LastRow - FirstRow + 1, LastColumn - FirstColumn + 1)
            End Get
        End Property

        Friend Function Cell(ByVal RowNo As Integer, ByVal ColumnNo As Integer) As Object
            If RowNo > mvarCells.Count OrElse ColumnNo > mvarCells(RowNo - 1).Length Then Return Nothing
            Return mvarCells(RowNo - 1)(ColumnNo - 1)
        End Function
    End Class

    ''' <summary>
    ''' A block of cells. Rows and Columns give the same block, counted by rows or by columns.
    ''' </summary>
    Public Class Range
        Private ReadOnly mvarSheet As Worksheet
        Private ReadOnly mvarRow, mvarColumn, mvarRowCount, mvarColumnCount As Integer
        Private ReadOnly mvarCount As Integer

        Friend Sub New(ByVal Sheet As Worksheet, ByVal RowNo As Integer, ByVal ColumnNo As Integer, ByVal RowCount As Integer, ByVal ColumnCount As Integer, Optional ByVal Count As Integer = -1)
            mvarSheet = Sheet
            mvarRow = RowNo : mvarColumn = ColumnNo
            mvarRowCount = RowCount : mvarColumnCount = ColumnCount
            mvarCount = If(Count < 0, RowCount * ColumnCount, Count)
        End Sub

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(mvarSheet, mvarRow, mvarColumn, mvarRowCount, mvarColumnCount, mvarRowCount)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(mvarSheet, mvarRow, mvarColumn, mvarRowCount, mvarColumnCount, mvarColumnCount)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mvarCount
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return mvarColumn
            End Get
        End Property

        Public ReadOnly Property Value As Object
            Get
                If mvarRowCount = 1 AndAlso mvarColumnCount = 1 Then Return mvarSheet.Cell(mvarRow, mvarColumn)
                Dim oValues(,) As Object = CType(Array.CreateInstance(GetType(Object), New Integer() {mvarRowCount, mvarColumnCount}, New Integer() {1, 1}), Object(,))
                For RowNo As Integer = 1 To mvarRowCount
                    For ColumnNo As Integer = 1 To mvarColumnCount
                        oValues(RowNo, ColumnNo) = mvarSheet.Cell(mvarRow + RowNo - 1, mvarColumn + ColumnNo - 1)
                    Next
                Next
                Return oValues
            End Get
        End Property
    End Class
End Namespace
