' A plain stand-in for the spreadsheet program's automation library, which can't run here. It
' offers only what the converter (001_WindowsApplication1) calls: it keeps each sheet's cells and
' text boxes in memory, computes no formula, and SaveAs writes every sheet as plain text, one
' "address<TAB>value or formula" line per cell and one "TextBox name<TAB>text" line per text box.
Imports System.Globalization
Imports System.IO

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlBorderWeight
        xlThin = 2
    End Enum

    Public Class Application
        Public ReadOnly Workbooks As New Workbooks(Me)
        Public ActiveWorkbook As Workbook
        Public Selection As Range

        ''' <summary>A range of the active sheet, e.g. "A3:C5".</summary>
        Public Function Range(ByVal address As String) As Range
            Return ActiveWorkbook.ActiveSheet.Range(address)
        End Function

        ''' <summary>n! (1 for n of 1 or less).</summary>
        Public Function Fact(ByVal n As Integer) As Double
            Fact = 1
            For k As Integer = 2 To n
                Fact = Fact * k
            Next k
        End Function
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application

        Public Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        ''' <summary>A new workbook with one empty sheet; it becomes the active one.</summary>
        Public Function Add() As Workbook
            app.ActiveWorkbook = New Workbook(app)
            Return app.ActiveWorkbook
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Worksheets As New List(Of Worksheet)
        Public ActiveSheet As Worksheet

        Public Sub New(ByVal app As Application)
            ActiveSheet = New Worksheet(app, "Sheet1")
            Worksheets.Add(ActiveSheet)
        End Sub

        Public Sub SaveAs(ByVal Filename As String)
            Dim lines As New List(Of String)
            For Each ws As Worksheet In Worksheets
                lines.Add("[" & ws.Name & "]")
                For Each cell In ws.cellValues.OrderBy(Function(c) c.Key.Item1).ThenBy(Function(c) c.Key.Item2)
                    lines.Add(ws.Cells(cell.Key.Item1, cell.Key.Item2).Address & vbTab &
                              Convert.ToString(cell.Value, CultureInfo.InvariantCulture))
                Next
                For Each tb As TextBox In ws.TextBoxes.items
                    lines.Add("TextBox " & tb.Name & vbTab & tb.Text)
                Next
            Next
            File.WriteAllLines(Filename, lines)
        End Sub
    End Class

    Public Class Worksheet
        Public Name As String
        Public ReadOnly TextBoxes As New TextBoxes
        Friend ReadOnly app As Application
        ''' <summary>Values and formulas by (row, column); an empty cell has no entry.</summary>
        Friend ReadOnly cellValues As New Dictionary(Of Tuple(Of Integer, Integer), Object)

        Public Sub New(ByVal app As Application, ByVal name As String)
            Me.app = app
            Me.Name = name
        End Sub

        ''' <summary>All cells; Cells(r, c) is the cell at row r, column c.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        ''' <summary>"B3", "$B$3" or "A3:C5".</summary>
        Public Function Range(ByVal address As String) As Range
            Dim ends() As String = address.Replace("$", "").Split(":"c)
            Dim r1, c1, r2, c2 As Integer
            parseCell(ends(0), r1, c1)
            parseCell(ends(ends.Length - 1), r2, c2)
            Return New Range(Me, r1, c1, r2, c2)
        End Function

        Private Shared Sub parseCell(ByVal a As String, ByRef row As Integer, ByRef col As Integer)
            Dim k As Integer = 0
            col = 0
            Do While Char.IsLetter(a(k))
                col = col * 26 + (AscW(Char.ToUpper(a(k))) - 64)
                k += 1
            Loop
            row = CInt(a.Substring(k))
        End Sub
    End Class

    Public Class Range
        Public ReadOnly Font As New Font
        Public NumberFormat As Object
        Private ReadOnly sheet As Worksheet
        Private ReadOnly row1, col1, row2, col2 As Integer

        Public Sub New(ByVal sheet As Worksheet, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            Me.sheet = sheet
            Me.row1 = row1 : Me.col1 = col1 : Me.row2 = row2 : Me.col2 = col2
        End Sub

        ''' <summary>The cell at (row, column) counted from this range's top left corner. Setting
        ''' it stores the value; a string starting with "=" is a formula and is kept as written.</summary>
        Default Public Property Item(ByVal row As Integer, ByVal column As Integer) As Object
            Get
                Dim r As Integer = row1 + row - 1, c As Integer = col1 + column - 1
                Return New Range(sheet, r, c, r, c)
            End Get
            Set(ByVal value As Object)
                Dim key = Tuple.Create(row1 + row - 1, col1 + column - 1)
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                    sheet.cellValues.Remove(key)
                Else
                    sheet.cellValues(key) = value
                End If
            End Set
        End Property

        ''' <summary>"B3", or "A3:C5" for more than one cell.</summary>
        Public ReadOnly Property Address As String
            Get
                Address = colName(col1) & row1
                If row2 <> row1 Or col2 <> col1 Then Address = Address & ":" & colName(col2) & row2
            End Get
        End Property

        Private Shared Function colName(ByVal c As Integer) As String
            colName = ""
            Do While c > 0
                colName = ChrW(65 + (c - 1) Mod 26) & colName
                c = (c - 1) \ 26
            Loop
        End Function

        Public Sub [Select]()
            sheet.app.Selection = Me
        End Sub

        ''' <summary>Empties the range's cells.</summary>
        Public Sub Clear()
            For Each key In sheet.cellValues.Keys.ToList()
                If key.Item1 >= row1 And key.Item1 <= row2 And key.Item2 >= col1 And key.Item2 <= col2 Then sheet.cellValues.Remove(key)
            Next
        End Sub

        ''' <summary>Borders are not kept in the plain text form.</summary>
        Public Sub BorderAround(Optional ByVal Weight As XlBorderWeight = XlBorderWeight.xlThin, Optional ByVal Color As Object = Nothing)
        End Sub
    End Class

    Public Class Font
        Public Color As Object
        Public Bold As Object
    End Class

    Public Class Interior
        Public Color As Object
    End Class

    Public Class TextBoxes
        Friend ReadOnly items As New List(Of TextBox)

        Public Function Add(ByVal Left As Double, ByVal Top As Double, ByVal Width As Double, ByVal Height As Double) As TextBox
            Add = New TextBox
            items.Add(Add)
        End Function
    End Class

    Public Class TextBox
        Public Name As String
        Public ReadOnly Interior As New Interior
        Public Shadow As Boolean
        Public RoundedCorners As Boolean
        Public PrintObject As Boolean
        Public Text As String
    End Class
End Namespace
