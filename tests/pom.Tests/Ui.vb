Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs each test on the one thread that owns the program's forms, in the state a licence leaves
''' (tests begin behind the licence check), with the main window loaded once. Message boxes the
''' program shows are closed and their texts kept in Messages; a modal dialog of the program goes
''' to the test's Dialog action.
''' </summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Public Dialog As Action(Of Form)
    Private shownBefore As Form
    Private dialogFailure As ExceptionDispatchInfo
    Private ReadOnly work As New BlockingCollection(Of Action)

    Sub New()
        Dim owner As New Thread(AddressOf Serve)
        owner.SetApartmentState(ApartmentState.STA)
        owner.IsBackground = True
        owner.Start()
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Run(AddressOf CloseAll)
    End Sub

    ' Forms left to the finalizer at unload would be disposed off their thread, which Mono's
    ' toolbars can't survive.
    Private Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        pom.My.MyProject.Forms.results.Dispose()
    End Sub

    Public Sub Run(body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     Messages.Clear()
                     dialogFailure = Nothing
                     Dialog = Nothing
                     dataHasBeenModified = False   ' a test starts with no unsaved problem
                     dataform.cellhasbeenmodified = False
                     Try
                         body()
                         If dialogFailure IsNot Nothing Then dialogFailure.Throw()
                     Catch ex As Exception
                         failure = ExceptionDispatchInfo.Capture(ex)
                     End Try
                     done.Set()
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    Private Sub Serve()
        licensed = True
        booknumber = 1
        menutype = 1
        appPath = pathname(AppDomain.CurrentDomain.BaseDirectory)   ' the folder of the exe, as the splash leaves it
        Dim closer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, AddressOf AnswerDialogs
        closer.Start()
        pom.My.MyProject.Forms.results.Show()
        Application.DoEvents()
        For Each item In work.GetConsumingEnumerable()
            item()
        Next
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box.GetType().Name = "MessageBoxForm" Then
                Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(box.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(box))))
                box.Close()
            ElseIf box.Modal And Dialog IsNot Nothing And box Is shownBefore Then
                Dim answer = Dialog
                Dialog = Nothing
                Try
                    answer(box)
                Catch ex As Exception
                    dialogFailure = ExceptionDispatchInfo.Capture(ex)
                    box.Close()
                End Try
            ElseIf box.Modal Then
                shownBefore = box
            End If
        Next
    End Sub
End Module

''' <summary>What a user does in the main window: pick a module and model, fill the grid, solve.</summary>
Public Module User
    Public Function MenuItem(menu As ToolStripMenuItem, text As String) As ToolStripMenuItem
        Return menu.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(m) m.Text.Replace("&", "") = text)
    End Function

    Private createAnswer As Action(Of Create)
    Private hookedDialog As Create

    ''' <summary>
    ''' MODULE menu, then File > New (the model's item when the module has models) through the
    ''' Create dialog, answered from its Shown event: the dialog sets its spinners there, which an
    ''' earlier answer would lose.
    ''' </summary>
    Public Sub NewProblem(moduleCaption As String, model As String, rows As Integer, Optional cols As Integer = 0, Optional options As Action(Of Create) = Nothing)
        Dim main = pom.My.MyProject.Forms.results
        Dim dialog = pom.My.MyProject.Forms.Create
        MenuItem(main.MODULEtsm, moduleCaption).PerformClick()
        If hookedDialog IsNot dialog Then
            hookedDialog = dialog
            AddHandler dialog.Shown, Sub() dialog.BeginInvoke(Sub()
                                                                  Dim answer = createAnswer
                                                                  createAnswer = Nothing
                                                                  If answer IsNot Nothing Then answer(dialog)
                                                              End Sub)
        End If
        createAnswer = Sub(c)
                           If rows > 0 Then c.hScrolls1.Value = rows
                           If cols > 0 Then c.hScrolls2.Value = cols
                           If options IsNot Nothing Then options(c)
                           c.OKbutton.PerformClick()
                       End Sub
        If model = "" Then main.NEWTSM.PerformClick() Else MenuItem(main.NEWmenuTSM, model).PerformClick()
    End Sub

    ''' <summary>
    ''' Types the values into the data grid from its first data row and column on (data row 1 is
    ''' grid row 1 - subrow), row by row, as the grid's key handlers would.
    ''' </summary>
    Public Sub Enter(ParamArray rowsOfValues()() As Object)
        EnterFrom(1 - subrow, rowsOfValues)
    End Sub

    ''' <summary>
    ''' Types rows of values from grid row firstRow and column 1 on; each cell is marked modified,
    ''' as the key handlers mark it, and the mark is cleared as ending the edit clears it.
    ''' </summary>
    Public Sub EnterFrom(firstRow As Integer, ParamArray rowsOfValues()() As Object)
        Dim grid = dataform.Problem
        For r = 0 To rowsOfValues.Length - 1
            For c = 0 To rowsOfValues(r).Length - 1
                If rowsOfValues(r)(c) IsNot Nothing Then
                    grid.CurrentCell = grid.Item(c + 1, r + firstRow)
                    dataform.cellhasbeenmodified = True
                    grid.CurrentCell.Value = rowsOfValues(r)(c)
                    dataform.cellhasbeenmodified = False
                End If
            Next
        Next
    End Sub

    Public Sub Solve()
        pom.My.MyProject.Forms.results.SOLVETSM.PerformClick()
    End Sub

    ''' <summary>Opens results window n from the SOLUTIONS menu and returns its grid.</summary>
    Public Function Window(n As Integer) As DataGridView
        Dim main = pom.My.MyProject.Forms.results
        Dim item = {Nothing, main.WINDOW1TSM, main.WINDOW2TSM, main.WINDOW3TSM, main.WINDOW4TSM, main.WINDOW5TSM, main.WINDOW6TSM}(n)
        item.PerformClick()
        Return {Nothing, output1, output2, output3, output4, output5, output6}(n).Problem
    End Function

    ''' <summary>The text in column col of the row whose first cell starts with label (output1 by default).</summary>
    Public Function Shown(label As String, col As Integer, Optional grid As DataGridView = Nothing) As String
        grid = If(grid, output1.Problem)
        For r = 0 To grid.RowCount - 1
            If CStr(grid.Item(0, r).Value) IsNot Nothing AndAlso CStr(grid.Item(0, r).Value).Trim().StartsWith(label) Then Return CStr(grid.Item(col, r).Value)
        Next
        Return Nothing
    End Function

    ''' <summary>The text offset columns right of the first cell, in any column, that starts with label.</summary>
    Public Function Beside(label As String, Optional grid As DataGridView = Nothing, Optional offset As Integer = 1) As String
        grid = If(grid, output1.Problem)
        For r = 0 To grid.RowCount - 1
            For c = 0 To grid.ColumnCount - 1 - offset
                If CStr(grid.Item(c, r).Value) IsNot Nothing AndAlso CStr(grid.Item(c, r).Value).Trim().StartsWith(label) Then Return CStr(grid.Item(c + offset, r).Value)?.Trim()
            Next
        Next
        Return Nothing
    End Function
End Module
