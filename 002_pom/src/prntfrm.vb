''' <summary>
''' A print-settings dialog where the user picks which captioned sections to print, along with
''' orientation, colour and margins, then sends the job to DataGridViewPrinter.StartPrint as a
''' preview, a dialog print or an immediate print. Each time the form is activated it rebuilds the
''' section check boxes from cap2 through cap6 and saves every option into the temp fields. Cancel
''' restores that saved state before hiding the form, while Done hides it and keeps the current
''' choices. Because the form is only hidden, the same instance and its fields carry over from one
''' use to the next.
''' </summary>
Public Class prntfrm
    ''' <summary>
    ''' checktemp1 to checktemp6 hold the saved states of print_info1 to print_info6, which Cancel
    ''' restores.
    ''' </summary>
    Dim checktemp1 As Boolean
    Dim checktemp2 As Boolean
    Dim checktemp3 As Boolean
    Dim checktemp4 As Boolean
    Dim checktemp5 As Boolean
    Dim checktemp6 As Boolean
    ''' <summary>
    ''' annotationtemp holds print_info0's state. The other three record which button of each option
    ''' pair was selected, and Cancel checks the partner button when one is False.
    ''' </summary>
    Dim annotationtemp As Boolean
    Dim portraittemp As Boolean
    Dim colortemp As Boolean
    Dim regulartemp As Boolean

    Private Sub printcommands4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPreview.Click

        ' checkOutputSelected shows its own message when nothing printable is chosen, so this
        ' handler only needs to exit.
        Dim fileExists As Boolean = checkOutputSelected()
        If Not fileExists Then Exit Sub

        ' The second argument is True only in this handler; the Print and Quick print handlers
        ' pass False. The third argument is True only for Quick print.
        DataGridViewPrinter.StartPrint(LayoutLandscape.Checked, True, False)
    End Sub

    Private Sub prntfrm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' Activated fires whenever the form regains focus, not only when it is first shown, so the
        ' captions and the saved state are refreshed on every return to the form.
        print_info1.Text = "Problem/Data"
        If cap2 <> "" Then
            print_info2.Text = cap2
            print_info2.Visible = True

        Else
            print_info2.Visible = False
        End If
        ' This check runs after the caption check, so when yext is "MAT" it hides print_info2 even
        ' if cap2 has text.
        If DrawDeclIOV5.yext = "MAT" Then
            print_info2.Visible = False
        End If

        If cap3 <> "" Then
            print_info3.Text = cap3
            print_info3.Visible = True
        Else
            print_info3.Visible = False
        End If
        If cap4 <> "" Then
            print_info4.Text = cap4
            print_info4.Visible = True
        Else
            print_info4.Visible = False
        End If
        If cap5 <> "" Then
            print_info5.Text = cap5
            print_info5.Visible = True
        Else
            print_info5.Visible = False
        End If
        If cap6 <> "" Then
            print_info6.Text = cap6
            print_info6.Visible = True
        Else
            print_info6.Visible = False
        End If
        ' print_info0 never gets its text set here; only its visibility follows whether annotation
        ' text exists.
        If DrawDeclIOV5.annotation <> "" Then
            print_info0.Visible = True
        Else
            print_info0.Visible = False
        End If
        ' Forcing this on each activation means the saved state always has print_info1 checked.
        print_info1.Checked = True

        ' The snapshot is taken after the visibility and check updates above, so Cancel restores
        ' this refreshed state. Changes made before switching to another window and back become
        ' the new baseline.
        checktemp1 = print_info1.Checked
        checktemp2 = print_info2.Checked
        checktemp3 = print_info3.Checked
        checktemp4 = print_info4.Checked
        checktemp5 = print_info5.Checked
        checktemp6 = print_info6.Checked
        annotationtemp = print_info0.Checked
        portraittemp = layoutPortrait.Checked
        colortemp = printColor.Checked
        regulartemp = PrintMarginRegular.Checked

    End Sub

    Private Sub infoBtn0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles infoBtn0.Click
        print_info1.Checked = True
        setPrint_Info()
    End Sub
    ''' <summary>
    ''' Copies print_info1's state to every other section box, hidden ones included. infoBtn0 uses
    ''' it to select all and infoBtn1 to clear all.
    ''' </summary>
    Public Sub setPrint_Info()
        print_info2.Checked = print_info1.Checked
        print_info3.Checked = print_info1.Checked
        print_info4.Checked = print_info1.Checked
        print_info5.Checked = print_info1.Checked
        print_info6.Checked = print_info1.Checked
        print_info0.Checked = print_info1.Checked
    End Sub
    Private Sub infoBtn1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles infoBtn1.Click
        print_info1.Checked = False
        setPrint_Info()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click

        Dim fileExists As Boolean = checkOutputSelected()
        If Not fileExists Then Exit Sub

        DataGridViewPrinter.StartPrint(LayoutLandscape.Checked, False, False)
    End Sub
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuickprint.Click

        Dim fileExists As Boolean = checkOutputSelected()
        If Not fileExists Then Exit Sub

        DataGridViewPrinter.StartPrint(LayoutLandscape.Checked, False, True)
    End Sub
    ''' <summary>
    ''' The boxes are tested in order from 1 to 6, and the first one that is both visible and
    ''' checked returns True. A box that is checked but hidden does not count. print_info0 is never
    ''' tested, so if it is the only box checked, the user sees the message and the result is False.
    ''' </summary>
    Private Function checkOutputSelected() As Boolean
        Dim flag As Boolean = False
        With print_info1
            If .Visible And .Checked Then Return True
        End With
        With print_info2
            If .Visible And .Checked Then Return True
        End With
        With print_info3
            If .Visible And .Checked Then Return True
        End With
        With print_info4
            If .Visible And .Checked Then Return True
        End With
        With print_info5
            If .Visible And .Checked Then Return True
        End With
        With print_info6
            If .Visible And .Checked Then Return True
        End With
        MsgBox("You have not selected any windows to print.")
        Return False
    End Function


    Private Sub printColor_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles printColor.CheckedChanged

    End Sub

    Private Sub printcommands1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click 'cancels out of print settings
        print_info1.Checked = checktemp1
        print_info2.Checked = checktemp2
        print_info3.Checked = checktemp3
        print_info4.Checked = checktemp4
        print_info5.Checked = checktemp5
        print_info6.Checked = checktemp6
        print_info0.Checked = annotationtemp
        ' Each False value restores the other button of the pair rather than simply unchecking
        ' this one.
        If portraittemp = True Then
            layoutPortrait.Checked = True
        Else
            LayoutLandscape.Checked = True
        End If
        If colortemp = True Then
            printColor.Checked = True
        Else
            printBW.Checked = True
        End If
        If regulartemp = True Then
            PrintMarginRegular.Checked = True
        Else
            PrintMarginWide.Checked = True
        End If

        ' Hiding instead of closing keeps the saved fields and control states for the next time
        ' the form is shown.
        Me.Hide()
    End Sub

    Private Sub printcommands3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDone.Click
        Me.Hide()
    End Sub

    Private Sub btnCancel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.MouseHover
        Label1.Text = "This will cancel your printing and reset the options to what they were"
        Label1.Visible = True
    End Sub

    Private Sub prntfrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs only the first time the form is shown, so the colour default comes from the
        ' printer's colour support once; after that, Cancel and the saved state decide it.
        If DataGridViewPrinter.DocToPrint.PrinterSettings.SupportsColor Then
            printColor.Checked = True
            printBW.Checked = False
        Else
            printColor.Checked = False
            printBW.Checked = True
        End If


    End Sub

    Private Sub prntfrm_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        Label1.Visible = False
    End Sub

    Private Sub btnDone_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDone.MouseHover
        Label1.Text = "This will end your print and leave the options as they are"
        Label1.Visible = True
    End Sub

    Private Sub btnHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Label1.Text = "This will display help on printing"
        Label1.Visible = True
    End Sub

    Private Sub btnPreview_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.MouseHover
        Label1.Text = "This will display a print preview"
        Label1.Visible = True
    End Sub

    Private Sub btnPrint_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.MouseHover
        Label1.Text = "This will display your printer options"
        Label1.Visible = True
    End Sub

    Private Sub btnQuickprint_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuickprint.MouseHover
        Label1.Text = "This will print immediately"
        Label1.Visible = True
    End Sub

    Private Sub Pray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pray.Click
        ' This path opens results window 7 and prints the graph directly. It skips
        ' checkOutputSelected and StartPrint, so the section and layout choices above are not
        ' applied here.
        results.openResultsWindow(7)
        graphout.WindowState = FormWindowState.Maximized
        graphout.graphsetup()
        graphout.printGraph()

    End Sub
End Class
