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
                     Dialog = Nothing
                     Try
                         body()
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
                answer(box)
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

    ''' <summary>MODULE menu, then File > New (the model's item when the module has models) through the Create dialog.</summary>
    Public Sub NewProblem(moduleCaption As String, model As String, rows As Integer, Optional cols As Integer = 0, Optional options As Action(Of Create) = Nothing)
        Dim main = pom.My.MyProject.Forms.results
        MenuItem(main.MODULEtsm, moduleCaption).PerformClick()
        Ui.Dialog = Sub(f)
                        Dim c = CType(f, Create)
                        c.hScrolls1.Value = rows
                        If cols > 0 Then c.hScrolls2.Value = cols
                        If options IsNot Nothing Then options(c)
                        c.OKbutton.PerformClick()
                    End Sub
        If model = "" Then main.NEWTSM.PerformClick() Else MenuItem(main.NEWmenuTSM, model).PerformClick()
    End Sub

    ''' <summary>
    ''' Types the values into the data grid from its first data column on, row by row, as the
    ''' grid's key handlers would (they mark the cell modified).
    ''' </summary>
    Public Sub Enter(ParamArray rowsOfValues()() As Object)
        Dim grid = dataform.Problem
        For r = 0 To rowsOfValues.Length - 1
            For c = 0 To rowsOfValues(r).Length - 1
                If rowsOfValues(r)(c) IsNot Nothing Then
                    grid.CurrentCell = grid.Item(c + 1, r + 1)
                    dataform.cellhasbeenmodified = True
                    grid.CurrentCell.Value = rowsOfValues(r)(c)
                End If
            Next
        Next
    End Sub

    Public Sub Solve()
        pom.My.MyProject.Forms.results.SOLVETSM.PerformClick()
    End Sub

    ''' <summary>The text shown in output window 1 at the row whose first cell starts with label.</summary>
    Public Function Shown(label As String, col As Integer) As String
        Dim grid = output1.Problem
        For r = 0 To grid.RowCount - 1
            If CStr(grid.Item(0, r).Value) IsNot Nothing AndAlso CStr(grid.Item(0, r).Value).Trim().StartsWith(label) Then Return CStr(grid.Item(col, r).Value)
        Next
        Return Nothing
    End Function
End Module
