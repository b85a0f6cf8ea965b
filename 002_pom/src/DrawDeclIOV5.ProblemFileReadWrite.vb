Imports System.Globalization
Imports System.IO

''' <summary>
''' The problem file: a text file whose first line is ioMarker, then one labelled line per value
''' ("label=value") in a fixed order, and "end" as the last line. Text is escaped (\\, \r, \n, \t)
''' so that each value stays on its line; numbers use the invariant culture and round-trip. An
''' array is a line "label=upper bound(s)" followed by its elements: one per line for a list, one
''' row per line with tab-separated cells for a grid. An empty bound stands for an array that is
''' Nothing.
''' </summary>
Partial Module DrawDeclIOV5
    Private Const ioMarker As String = "opsmgmt problem file, format 1"

    ''' <summary>
    ''' Writes the open problem to fileName. A file error is raised to the caller, whose own handler
    ''' reports it. The sizes are written as setupdata(2) expects to find them after a read.
    ''' </summary>
    Public Function ioWrite(ByVal fileName As String) As Boolean
        Dim t As New List(Of String)
        Dim rows As Integer = nrows
        Dim cols As Integer = ncols
        ' setupdata(2) takes two rows off FOR and one column off FOR submodel 2, and adds the five
        ' parameter rows to INV submodels 0, 5 and 10; the file holds the sizes before that.
        If yext = "FOR" Then rows = rows + 2
        If yext = "FOR" And submodel = 2 Then cols = cols + 1
        If yext = "INV" And (submodel = 0 Or submodel = 5 Or submodel = 10) Then rows = rows - 5
        ' A decision tree is edited in nodes; it goes, one branch a row, into the rows of a and
        ' yrname that frmDecTree.resetTree reads back.
        If yext = "DEC" And submodel = 3 Then
            rows = maxnode
            ReDim a(maxnode + 15, 11)
            ReDim Preserve yrname(maxnode + 20)
            For i As Integer = 1 To maxnode
                yrname(i) = nodes(i).name
                a(i, 1) = nodes(i).startNode : a(i, 2) = nodes(i).endNode : a(i, 3) = nodes(i).children
                a(i, 4) = nodes(i).parent : a(i, 5) = nodes(i).positionInParentSet : a(i, 6) = nodes(i).probability
                a(i, 7) = nodes(i).cost : a(i, 8) = If(nodes(i).decisionNode, 1, 0) : a(i, 9) = nodes(i).level
            Next
        End If

        t.Add(ioMarker)
        t.Add("module=" & ioEncode(yext))
        t.Add("submodel=" & submodel.ToString(CultureInfo.InvariantCulture))
        t.Add("method=" & method.ToString(CultureInfo.InvariantCulture))
        t.Add("minmaxtog=" & minmaxtog.ToString(CultureInfo.InvariantCulture))
        t.Add("title=" & ioEncode(yptitle))
        t.Add("nrows=" & rows.ToString(CultureInfo.InvariantCulture))
        t.Add("ncols=" & cols.ToString(CultureInfo.InvariantCulture))
        t.Add("annotation=" & ioEncode(annotation))
        t.Add("value1=" & ioNumber(value1))
        t.Add("value2=" & ioNumber(value2))
        t.Add("optscale=" & resultsOptscale.ToString(CultureInfo.InvariantCulture))
        t.Add("albcyctimemethod=" & albcyctimemethod.ToString(CultureInfo.InvariantCulture))
        t.Add("albcyctimeunit=" & albcyctimeunit.ToString(CultureInfo.InvariantCulture))
        t.Add("albtasktimeunit=" & albtasktimeunit.ToString(CultureInfo.InvariantCulture))
        t.Add("albunits=" & ioNumber(albunits))
        t.Add("albtime=" & ioNumber(albtime))
        ioWriteList(t, "yrname", yrname)
        ioWriteList(t, "ycname", ycname)
        ioWriteGrid(t, "a", a)
        ioWriteGrid(t, "f", f)
        ioWriteGrid(t, "krm", krm)
        ioWriteList(t, "krmPolicy", krmPolicy)
        ioWriteGrid(t, "krmUsage", krmUsage)
        ioWriteList(t, "krmItemDes", krmItemDes)
        t.Add("end")
        File.WriteAllLines(fileName, t)
        Return True
    End Function

    ''' <summary>
    ''' Reads a problem file written by ioWrite into the problem globals. Returns False, with the
    ''' open problem left as it was, when the file is missing, is not a problem file or is cut
    ''' short, after the program's file message (errors code 9), whose Retry reads it again.
    ''' </summary>
    Public Function ioRead(ByVal fileName As String) As Boolean
        Dim lines() As String
        Dim p As Integer = 1
        Dim rExt, rTitle, rAnnotation As String
        Dim rSubmodel, rMethod, rMinmax, rRows, rCols, rOptscale, rCycMethod, rCycUnit, rTaskUnit As Integer
        Dim rValue1, rValue2, rUnits, rTime As Double
        Dim rYrname(), rYcname(), rItemDes() As String
        Dim rA(,), rKrm(,), rUsage(,) As Double
        Dim rF(,) As Object
        Dim rPolicy() As Integer = Nothing
        Dim i As Integer

        Try
            lines = File.ReadAllLines(fileName)
            If lines.Length = 0 OrElse lines(0) <> ioMarker Then Throw New InvalidDataException(ioMarker)
            rExt = ioDecode(ioTake(lines, p, "module"))
            rSubmodel = ioInteger(ioTake(lines, p, "submodel"))
            rMethod = ioInteger(ioTake(lines, p, "method"))
            rMinmax = ioInteger(ioTake(lines, p, "minmaxtog"))
            rTitle = ioDecode(ioTake(lines, p, "title"))
            rRows = ioInteger(ioTake(lines, p, "nrows"))
            rCols = ioInteger(ioTake(lines, p, "ncols"))
            rAnnotation = ioDecode(ioTake(lines, p, "annotation"))
            rValue1 = ioDouble(ioTake(lines, p, "value1"))
            rValue2 = ioDouble(ioTake(lines, p, "value2"))
            rOptscale = ioInteger(ioTake(lines, p, "optscale"))
            rCycMethod = ioInteger(ioTake(lines, p, "albcyctimemethod"))
            rCycUnit = ioInteger(ioTake(lines, p, "albcyctimeunit"))
            rTaskUnit = ioInteger(ioTake(lines, p, "albtasktimeunit"))
            rUnits = ioDouble(ioTake(lines, p, "albunits"))
            rTime = ioDouble(ioTake(lines, p, "albtime"))
            rYrname = ioReadList(lines, p, "yrname")
            rYcname = ioReadList(lines, p, "ycname")
            rA = ioReadNumbers(lines, p, "a")
            rF = ioReadGrid(lines, p, "f")
            rKrm = ioReadNumbers(lines, p, "krm")
            Dim policy() As String = ioReadList(lines, p, "krmPolicy")
            If policy IsNot Nothing Then
                ReDim rPolicy(UBound(policy))
                For i = 0 To UBound(policy)
                    rPolicy(i) = ioInteger(policy(i))
                Next
            End If
            rUsage = ioReadNumbers(lines, p, "krmUsage")
            rItemDes = ioReadList(lines, p, "krmItemDes")
            If lines(p) <> "end" Then Throw New InvalidDataException("end")
        Catch
            If errors(9, fileName) = MsgBoxResult.Retry Then Return ioRead(fileName)
            Return False
        End Try

        yext = rExt
        submodel = rSubmodel
        method = rMethod
        minmaxtog = rMinmax
        yptitle = rTitle
        nrows = rRows
        ncols = rCols
        annotation = rAnnotation
        value1 = rValue1
        value2 = rValue2
        resultsOptscale = rOptscale
        albcyctimemethod = rCycMethod
        albcyctimeunit = rCycUnit
        albtasktimeunit = rTaskUnit
        albunits = rUnits
        albtime = rTime
        yrname = rYrname
        ycname = rYcname
        a = rA
        f = rF
        krm = rKrm
        krmPolicy = rPolicy
        krmUsage = rUsage
        krmItemDes = rItemDes
        Return True
    End Function

    Private Sub ioWriteList(ByVal t As List(Of String), ByVal label As String, ByVal v As Array)
        If v Is Nothing Then
            t.Add(label & "=")
            Exit Sub
        End If
        t.Add(label & "=" & v.GetUpperBound(0).ToString(CultureInfo.InvariantCulture))
        For Each x As Object In v
            t.Add(ioCell(x))
        Next
    End Sub

    Private Sub ioWriteGrid(ByVal t As List(Of String), ByVal label As String, ByVal v As Array)
        Dim i, j As Integer
        If v Is Nothing Then
            t.Add(label & "=")
            Exit Sub
        End If
        t.Add(label & "=" & v.GetUpperBound(0).ToString(CultureInfo.InvariantCulture) & " " & v.GetUpperBound(1).ToString(CultureInfo.InvariantCulture))
        For i = 0 To v.GetUpperBound(0)
            Dim cells(v.GetUpperBound(1)) As String
            For j = 0 To v.GetUpperBound(1)
                cells(j) = ioCell(v.GetValue(i, j))
            Next
            t.Add(String.Join(ControlChars.Tab, cells))
        Next
    End Sub

    ''' <summary>A number in the invariant culture, or text escaped; Nothing gives "".</summary>
    Private Function ioCell(ByVal x As Object) As String
        If TypeOf x Is Double Then Return ioNumber(CDbl(x))
        If TypeOf x Is Integer Then Return CInt(x).ToString(CultureInfo.InvariantCulture)
        Return ioEncode(CStr(x))
    End Function

    ''' <summary>"R" gives the shortest text that parses back to x; G17 covers the rare miss.</summary>
    Private Function ioNumber(ByVal x As Double) As String
        ioNumber = x.ToString("R", CultureInfo.InvariantCulture)
        If ioDouble(ioNumber) <> x Then ioNumber = x.ToString("G17", CultureInfo.InvariantCulture)
    End Function

    Private Function ioDouble(ByVal s As String) As Double
        Return Double.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    Private Function ioInteger(ByVal s As String) As Integer
        Return Integer.Parse(s, NumberStyles.Integer, CultureInfo.InvariantCulture)
    End Function

    Private Function ioEncode(ByVal s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace("\", "\\").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(vbTab, "\t")
    End Function

    Private Function ioDecode(ByVal s As String) As String
        Dim b As New System.Text.StringBuilder
        Dim i As Integer = 0
        Do While i < s.Length
            If s(i) = "\"c And i + 1 < s.Length Then
                i = i + 1
                Select Case s(i)
                    Case "r"c : b.Append(vbCr)
                    Case "n"c : b.Append(vbLf)
                    Case "t"c : b.Append(vbTab)
                    Case Else : b.Append(s(i))
                End Select
            Else
                b.Append(s(i))
            End If
            i = i + 1
        Loop
        Return b.ToString()
    End Function

    ''' <summary>The value of line p, which must carry label; p moves to the next line.</summary>
    Private Function ioTake(ByVal lines() As String, ByRef p As Integer, ByVal label As String) As String
        If Not lines(p).StartsWith(label & "=", StringComparison.Ordinal) Then Throw New InvalidDataException(label)
        p = p + 1
        Return lines(p - 1).Substring(label.Length + 1)
    End Function

    Private Function ioReadList(ByVal lines() As String, ByRef p As Integer, ByVal label As String) As String()
        Dim s As String = ioTake(lines, p, label)
        Dim i As Integer
        If s = "" Then Return Nothing
        Dim v(ioInteger(s)) As String
        For i = 0 To UBound(v)
            v(i) = ioDecode(lines(p))
            p = p + 1
        Next
        Return v
    End Function

    ''' <summary>The rows of a grid, each split into exactly its number of cells.</summary>
    Private Function ioReadRows(ByVal lines() As String, ByRef p As Integer, ByVal label As String) As String()()
        Dim s As String = ioTake(lines, p, label)
        Dim i As Integer
        If s = "" Then Return Nothing
        Dim ub() As String = s.Split(" "c)
        Dim rows(ioInteger(ub(0)))() As String
        For i = 0 To UBound(rows)
            rows(i) = lines(p).Split(ControlChars.Tab)
            If rows(i).Length <> ioInteger(ub(1)) + 1 Then Throw New InvalidDataException(label)
            p = p + 1
        Next
        Return rows
    End Function

    Private Function ioReadNumbers(ByVal lines() As String, ByRef p As Integer, ByVal label As String) As Double(,)
        Dim rows()() As String = ioReadRows(lines, p, label)
        Dim i, j As Integer
        If rows Is Nothing Then Return Nothing
        Dim v(UBound(rows), UBound(rows(0))) As Double
        For i = 0 To UBound(rows)
            For j = 0 To UBound(rows(i))
                v(i, j) = ioDouble(rows(i)(j))
            Next
        Next
        Return v
    End Function

    Private Function ioReadGrid(ByVal lines() As String, ByRef p As Integer, ByVal label As String) As Object(,)
        Dim rows()() As String = ioReadRows(lines, p, label)
        Dim i, j As Integer
        If rows Is Nothing Then Return Nothing
        Dim v(UBound(rows), UBound(rows(0))) As Object
        For i = 0 To UBound(rows)
            For j = 0 To UBound(rows(i))
                v(i, j) = ioDecode(rows(i)(j))
            Next
        Next
        Return v
    End Function
End Module
