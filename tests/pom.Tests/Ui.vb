Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs each test on the one thread that owns the program's forms, in the state a licence leaves
''' (tests begin behind the licence check), with the main window loaded once. Message boxes the
''' program shows are answered with their default button and their texts kept in Messages.
''' </summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly work As New BlockingCollection(Of Action)

    Sub New()
        Dim owner As New Thread(AddressOf Loop)
        owner.SetApartmentState(ApartmentState.STA)
        owner.IsBackground = True
        owner.Start()
    End Sub

    Public Sub Run(body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     Messages.Clear()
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

    Private Sub Loop()
        licensed = True
        booknumber = 1
        menutype = 1
        Dim closer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, AddressOf AnswerMessageBoxes
        closer.Start()
        pom.My.MyProject.Forms.results.Show()
        Application.DoEvents()
        For Each item In work.GetConsumingEnumerable()
            item()
        Next
    End Sub

    Private Sub AnswerMessageBoxes(sender As Object, e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box.GetType().Name = "MessageBoxForm" Then
                Messages.Add(String.Join(" ", box.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & box.Text)
                box.Close()
            End If
        Next
    End Sub
End Module
