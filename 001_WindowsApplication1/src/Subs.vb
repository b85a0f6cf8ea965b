' Holds the Excel interop state and the helpers that every model sheet is built with. xlApp,
' xlBook and xlSheet hold the open workbook, and the helpers turn row and column numbers into A1
' reference strings that the models splice into formulas. A model starts with sheet_heading, which
' clears the active sheet and rebinds xlSheet. It then writes its data through data_rows, writes
' its results through bold_label and Cells, and ends with format_dollar. setcolors has to fill the
' color fields first, and colorcheck decides whether those colors or black are used.
Imports Microsoft.Office.Interop
Imports System.IO

Module Subs
    'Declarations for Excel application 
    Public fileIn, fileOut, fileinName As String
    Public xlApp As Excel.Application
    Public objexcel As Excel.Workbook
    Public xlBook As Excel.Workbook
    Public xlSheet As Excel.Worksheet
    ''' <summary>
    ''' Missing.Value is the value interop methods take for an omitted optional argument.
    ''' </summary>
    Public misValue = System.Reflection.Missing.Value
    Public hr As Excel.Range
    Public color_studentname, color_date, color_modname, color_problemtitle, color_module As Long
    Public color_submodel, color_instruction, color_data, color_shadedatarange, color_answer As Long
    Public color_blockdata As Long
    Public Const grdDirection As Boolean = True, grdLRed As Integer = 48, _
    grdLGreen As Integer = 72, grdLBlue As Integer = 72, grdRRed As Integer = 9, grdRGreen As Integer = 9, grdRBlue As Integer = 9
    Public zoomd, maxDecimal As Object
    Public comma As Object
    Public Const eMailAddress As String = "support@pomqm.example"
    Public hcol_separator As Integer
    Public module_name, username, pom4dir, licenseename, university, textbook As String
    Public version As Single
    Public osname, helpFilename As String
    Public data_reset, i, j, hrows, hcolumns, hopt1 As Integer
    Public hopt2, hgraph As Integer

    Public rownam, colname, htitle As String
    Public isgraph As Integer

    Public hrow, htop, hleft, hbottom, hright, hstart, hclabel As Integer

    Public hname As String

    Public nameCheck, datecheck, colorcheck, shadecheck, bordercheck, newsheetcheck, samplecheck, newChartcheck As Integer

    Public instruction_row As Integer

    Public Sub clearsheet()
        clearsheet2()
        ' Rebinding after the clear makes every later write go to the sheet that was just emptied,
        ' whatever xlSheet pointed to before.
        xlSheet = xlBook.ActiveSheet


    End Sub


    Public Sub bold_label(ByVal row As Integer, ByVal column As Integer, ByVal ltype As Integer, ByVal word As String, ByVal lcolor As Long)

        Dim label As String, mycolor As Long
        ' Type 0 writes the given word in the given color. Types 1 and 2 write the fixed Data and
        ' Results labels in the data and answer colors.
        Select Case ltype
            Case 0 : label = word : mycolor = lcolor
            Case 1 : label = "Data" : mycolor = color_data
            Case 2 : label = "Results" : mycolor = color_answer
        End Select

        xlSheet.Cells(row, column) = CStr(label)
        hr = xlSheet.Cells(row, column)
        colorRaange(hr, mycolor)
    End Sub

    Public Sub colorBorder(ByVal r As Excel.Range, ByVal color As Long)

        Dim mycolor As Long
        ' With colorcheck at zero, every border and bold label is black.
        If colorcheck <> 0 Then
            mycolor = color
        Else
            mycolor = 0 ' or black
        End If
        r.BorderAround(Weight:=Excel.XlBorderWeight.xlThin, Color:=mycolor)

    End Sub
    ''' <summary>
    ''' Only the rows carry $, so the reference shifts when copied across columns while its row
    ''' stays put: rowRaangeFix(5, 2, 3) gives B$5:D$5. Chr(64 + column) only names columns 1 to 26.
    ''' </summary>
    Public Function rowRaangeFix(ByVal rownum As Integer, ByVal colstart As Integer, ByVal numcols As Integer) As String
        Dim colnamestart, colnamestop, trownum, trownum2 As String
        colnamestart = Chr(64 + colstart)
        colnamestop = Chr(64 + colstart + numcols - 1)
        trownum = Trim(Str(rownum))
        trownum2 = Trim(Str(rownum))
        rowRaangeFix = colnamestart & "$" & trownum & ":" & colnamestop & "$" & trownum2

    End Function

    Public Function rowRaange(ByVal rownum As Integer, ByVal colstart As Integer, ByVal numcols As Integer) As String

        Dim colnamestart, colnamestop, trownum, trownum2 As String
        colnamestart = Chr(64 + colstart)
        colnamestop = Chr(64 + colstart + numcols - 1)
        trownum = Trim(Str(rownum))
        trownum2 = Trim(Str(rownum))
        rowRaange = colnamestart & trownum & ":" & colnamestop & trownum2
    End Function
    ''' <summary>
    ''' The end row is rowstart + numrows, so the range holds numrows + 1 cells: colRaange(5, 2, 3)
    ''' gives B5:B8. rowcolraange, by contrast, spans exactly numrows rows.
    ''' </summary>
    Public Function colRaange(ByVal rowstart As Integer, ByVal colnum As Integer, ByVal numrows As Integer) As String

        Dim colnamestart, colnamestop, trownamestart, trowstopname As String
        colnamestart = Chr(64 + colnum)
        colnamestop = Chr(64 + colnum)
        trownamestart = Trim(Str(rowstart))
        trowstopname = Trim(Str(rowstart + numrows))
        colRaange = colnamestart & trownamestart & ":" & colnamestop & trowstopname
    End Function


    Public Sub colorRaange(ByVal r As Excel.Range, ByVal color As Long)

        Dim mycolor As Long
        If colorcheck <> 0 Then
            mycolor = color
        Else
            mycolor = 0 ' or black
        End If
        r.Font.Color = mycolor
        r.Font.Bold = True

    End Sub


    Public Sub CreateTextbox(ByVal iAutoOpen As Integer, ByVal offset As Integer, ByVal t As String)
        Dim oTextBox As Excel.TextBox
        ' Position and size are in points. A larger offset moves the box right and narrows it by
        ' the same amount, so its right edge stays at 440.
        oTextBox = xlBook.ActiveSheet.TextBoxes.Add(20 + offset, 15, 420 - offset, 15)
        If iAutoOpen Then oTextBox.Name = "openmessageTextbox" Else oTextBox.Name = "messageTextbox"
        oTextBox.Interior.Color = color_shadedatarange
        oTextBox.Shadow = True
        oTextBox.RoundedCorners = False
        oTextBox.PrintObject = True

        oTextBox.Text = "This file was created POM-QM for Windows, V5"
    End Sub

    Public Function cell_name(ByVal rownum As Integer, ByVal colnum As Integer) As String
        Dim colname, trownum As String
        ' A single letter only names columns 1 to 26; cell_name2 handles wider sheets.
        colname = Chr(64 + colnum)
        trownum = Trim(Str(rownum))
        cell_name = colname & trownum

    End Function

    Public Sub setcolors()
        color_studentname = 0
        color_date = 0
        color_problemtitle = 128
        color_module = 128
        color_submodel = 128
        ' Colors are Excel RGB longs, red + green * 256 + blue * 65536. So color_instruction is
        ' blue 255, and color_answer mixes red 128 with blue 128.
        color_instruction = 255 * 256 ^ 2
        color_data = 128 * 256 + 128 * 256 ^ 2
        color_answer = 128 + 128 * 256 ^ 2
        color_shadedatarange = 12648447
        color_blockdata = 221 + 156 * 256 + 179 * 256 ^ 2
    End Sub

    Public Function cname(ByVal i As Integer) As String
        cname = ycname(i)
    End Function
    Public Function colraange2(ByVal isfixed As Boolean, ByVal rowstart As Integer, ByVal colnum As Integer, ByVal numrows As Integer) As String
        ' As in colRaange, the range ends at rowstart + numrows and covers numrows + 1 cells. This
        ' is why the ABC analysis passes nrows - 1 to sum nrows items.
        colraange2 = cell_name2(isfixed, rowstart, colnum) & ":" &
        cell_name2(isfixed, rowstart + numrows, colnum)

    End Function

    Public Function cell_name2(ByVal isfixed As Boolean, ByVal rownum As Integer, ByVal colnum As Integer) As String

        Dim leadingChar As Integer
        Dim colname, trownum As String
        leadingChar = 0

        ' Each 26 taken off moves the leading letter on. Column 27 becomes A and 1, giving AA; 52
        ' stops at A and 26, giving AZ; 53 gives BA. Beyond ZZ (column 702) the first letter stays
        ' Z.
        Do While colnum > 26
            leadingChar = leadingChar + 1
            colnum = colnum - 26
        Loop

        If leadingChar = 0 Then
            colname = Chr(64 + colnum)
        Else
            If leadingChar <= 26 Then
                colname = Chr(64 + leadingChar) & Chr(64 + colnum)
            Else
                colname = "Z" & Chr(64 + colnum)
                MsgBox("This problem seems to have too many columns. We will continue but we can not guarantee that the results are correct!!!")
            End If

        End If

        trownum = Trim(Str(rownum))

        ' Fixed names put $ on both the column and the row, as in $G$13.
        If isfixed Then
            cell_name2 = "$" & colname & "$" & trownum
        Else
            cell_name2 = colname & trownum
        End If

    End Function




    Public Function rowcolraange2(ByVal isfixed As Boolean, ByVal rowstart As Integer, ByVal colnum As Integer, ByVal numrows As Integer, ByVal numcols As Integer) As String

        Dim rcname, rowmaxname As String
        rcname = cell_name2(isfixed, rowstart, colnum)


        ' The end corner lies numrows - 1 rows and numcols - 1 columns past the start, so both
        ' counts are inclusive: rowcolraange2(False, 5, 1, 3, 2) gives A5:B7.
        rowmaxname = cell_name2(isfixed, rowstart + numrows - 1, colnum + numcols - 1)
        rowcolraange2 = rcname & ":" & rowmaxname
    End Function


    Public Function rowraange2(ByVal isfixed As Boolean, ByVal rownum As Integer, ByVal colstart As Integer, ByVal numcols As Integer) As String

        rowraange2 = cell_name2(isfixed, rownum, colstart) & ":" & _
            cell_name2(isfixed, rownum, colstart + numcols - 1)

    End Function


    Public Function rname(ByVal i As Integer) As String
        rname = yrname(i)
    End Function


    Public Function tr(ByVal i) As String

        ' Str puts a leading space in front of a non-negative number, and Trim removes it, so 5
        ' becomes "5" rather than " 5".
        tr = Trim(Str(i))

    End Function
    Public Function rowcolraange(ByVal rowstart As Integer, ByVal colnum As Integer, ByVal numrows As Integer, ByVal numcols As Integer) As String

        Dim rcname, rowmaxname As String
        rcname = cell_name(rowstart, colnum)


        rowmaxname = cell_name(rowstart + numrows - 1, colnum + numcols - 1)
        rowcolraange = rcname & ":" & rowmaxname
    End Function

    Public Function rowcolraangeFix(ByVal rowstart As Integer, ByVal colnum As Integer, ByVal numrows As Integer, ByVal numcols As Integer) As String

        Dim rcname, rowmaxname As String
        rcname = cell_nameFix(rowstart, colnum)


        rowmaxname = cell_nameFix(rowstart + numrows - 1, colnum + numcols - 1)
        rowcolraangeFix = rcname & ":" & rowmaxname
    End Function
    Public Function cell_nameFix(ByVal rownum As Integer, ByVal colnum As Integer) As String
        Dim colname, trownum As String
        colname = "$" & Chr(64 + colnum)
        trownum = "$" & Trim(Str(rownum))
        cell_nameFix = colname & trownum

    End Function

    Public Sub format_dollar(ByVal top As Integer, ByVal left As Integer, ByVal bottom As Integer, ByVal right As Integer)
        Dim r As String
        ' The corners are inclusive, so format_dollar(9, 5, 13, 5) formats E9:E13. Selecting the
        ' range first needs the sheet to be active, and it changes the user's selection in Excel.
        r = rowcolraange(top, left, bottom - top + 1, right - left + 1)
        xlApp.Range(r).Select()
        xlApp.Selection.NumberFormat = "$#,##0.00_);($#,##0.00)"

    End Sub

    Public Sub summary_line(ByVal row As Integer, ByVal firstcol As Integer, ByVal numcols As Integer)

    End Sub

    Public Function factorial(ByVal n As Integer) As Integer

        ' Zero and negative n give 1. The result is an Integer, so n above 12 goes past its range;
        ' the queue functions inherit this limit on the population.
        If n <= 1 Then
            factorial = 1
        Else
            factorial = factorial(n - 1) * n
        End If
    End Function

    Public Function colraangeFix(ByVal rowstart As Integer, ByVal colnum As Integer, ByVal numrows As Integer) As String

        Dim colnamestart, colnamestop, trownamestart, trowstopname As String
        colnamestart = "$" & Chr(64 + colnum)
        colnamestop = "$" & Chr(64 + colnum)
        trownamestart = "$" & Trim(Str(rowstart))
        trowstopname = "$" & Trim(Str(rowstart + numrows))
        colraangeFix = colnamestart & trownamestart & ":" & colnamestop & trowstopname
    End Function

    ''' <summary>
    ''' Empties the active sheet, so a model is laid out on a clean sheet.
    ''' </summary>
    Public Sub clearsheet2()
        ' Clear removes values, formulas and formats together, so no number format from an earlier
        ' model is left behind.
        xlBook.ActiveSheet.Cells.Clear()
    End Sub

    ''' <summary>
    ''' Starts a model on a clear sheet: the problem title in row 1, the message box over row 2,
    ''' the module and model in row 3 and the Data label in row 4. Data row i goes on sheet row
    ''' i + 4.
    ''' </summary>
    Public Sub sheet_heading(ByVal modelname As String)
        clearsheet()
        bold_label(1, 1, 0, yptitle, color_problemtitle)
        CreateTextbox(0, 0, "")
        bold_label(3, 1, 0, module_name & " - " & modelname, color_module)
        bold_label(4, 1, 1, "", 0)
    End Sub

    ''' <summary>
    ''' Data rows first to last: the row name in column A and columns 1 to numcols of a from
    ''' column B on, framed in the data color.
    ''' </summary>
    Public Sub data_rows(ByVal first As Integer, ByVal last As Integer, ByVal numcols As Integer)
        Dim r, c As Integer
        For r = first To last
            ' Data row r goes to sheet row r + 4, so row 1 lands on row 5, just under the Data
            ' label in row 4.
            xlSheet.Cells(r + 4, 1) = rname(r)
            For c = 1 To numcols
                xlSheet.Cells(r + 4, c + 1) = a(r, c)
            Next c
        Next r
        ' The frame spans column A for the names plus numcols value columns: data_rows(1, 3, 1)
        ' frames A5:B7.
        colorBorder(xlSheet.Range(rowcolraange2(False, first + 4, 1, last - first + 1, numcols + 1)), color_data)
    End Sub
End Module
