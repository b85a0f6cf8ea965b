' Routes every listed menu and toolbar click to one handler, which turns the clicked item's name
' into a command id and passes it to handleFiles32. After a solve command it resets the output1
' window, sizes it from the width of its Problem content and usually shows it.
Partial Public Class results
    Inherits System.Windows.Forms.Form

    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CLOSETSM.Click, EXCELTSM.Click, EXITTSM.Click, File2TSM.Click, File3TSM.Click, File4TSM.Click, NEWTSM.Click, OPENTSM.Click, PRINTTSM.Click, SAVEASTSM.Click, SaveTSM.Click, SOLVETSM.Click, file1TSM.Click, endSolvetsm.Click, EDITDATAtsm.Click, STEPTSM.Click, newTSB.Click, openTSB.Click, saveTSB.Click, stepTSB.Click, solveTSB.Click, endSolveTSB.Click, PrintTSB.Click, SolveDecTreeTSM.Click, EditDecTreeTSM.Click
        startSolving = False
        If hSplash.Visible Then hSplash.Hide()
        Dim str As String = "id_" & LCase(stripToolName(sender.name, 3))

        'only show data if specifically called
        If sender.name = "results" Then Exit Sub

        ' Decision-tree solving is kept only when yext is "DEC" and submodel is 3; for any other
        ' model it runs as an ordinary solve.
        If (yext <> "DEC" Or submodel <> 3) And str = "id_solvedectree" Then str = "id_solve"
        Dim type As Integer = 0
        handleFiles32(str, type)

        If str = "id_solve" Then 'finished, retrieved all answers back
            closingSolutions = False
            ' type starts at 0; a value of -1234 after handleFiles32 stops here without touching
            ' output1.
            If type = -1234 Then Exit Sub

            output1.WindowState = FormWindowState.Normal
            Application.DoEvents()

            Dim probelen As Integer = totalWidthss(output1.Problem, 0)

            output1.Top = 0
            output1.Left = 0
            Application.DoEvents()

            If yext = "BAL" Or (yext = "JOB" And minmaxtog = 1) Or yext = "LOT" Then
                ' The form is sized from the measured content: a probelen of 600 gives a form 660
                ' wide around a 630-wide Problem control.
                output1.Width = 1.1 * probelen
                output1.Problem.Width = 1.05 * probelen
                output1.Show()
            Else
                output1.Width = 1.1 * probelen
                output1.Problem.Width = 1.05 * probelen
                If yext <> "DEC" Or submodel <> 3 Then output1.Show()
            End If
        End If
        If yext = "DEC" And submodel = 3 Then
        End If
    End Sub

    Private Sub linklabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

End Class
