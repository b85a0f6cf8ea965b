' Dispatches the solving of the current model to a per-module output routine chosen by the
' three-letter code in yext, turns module display names into that code, routes clicks and keys in
' the module tree back to the data form, and opens and arranges the result child windows inside
' this MDI form. A tree click calls setModule32 with the module's text and then handleFiles32,
' handleSubs32 or HandleMenu. solveCurrentModule reads yext and submodel to pick a solver, and the
' window handlers open only the result windows whose caption variables (cap2 to cap6, capgraph)
' are non-empty. The shared state is yext, submodel, finish, cancel_was_pushed and the field bi,
' which remembers the last top-level tree node chosen.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices


Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text of the top-level module node last chosen in the tree; NodeMouseClick compares against
    ''' it so the tree collapses only when the user moves to a different module. getExtension
    ''' declares a local bi that hides this field.
    ''' </summary>
    Dim bi As String




    ''' <summary>
    ''' Hides the data form and then runs exactly one slv routine for yext; the solver fills the
    ''' output grids, and any cancel during solving is reported in output1 afterward.
    ''' </summary>
    Public Sub solveCurrentModule()
        Dim err As Boolean

        dataform.Hide()
        readytoload = True


        Dim layerror As Boolean

        ' When finish is false for these four modules, output1 is first cut to one cell holding an
        ' error text; the text stays in place unless the solver overwrites that grid. For JOB,
        ' a(1, 6) equal to 999999 selects the shop-time message.
        If Not finish Then
            Select Case yext
                Case "AGG", "TRA", "LIN", "JOB"
                    ssCreate(output1.Problem, 1, 1)
                    If a(1, 6) = 999999 And yext = "JOB" Then
                        output1.Problem(0, 0).Value = "Cannot compute CR due to shoptime of 0"
                    Else
                        output1.Problem(0, 0).Value = "Something is wrong. Please go to Help, email and send me a message."
                    End If
            End Select

        End If

        ' Set before dispatch so the help text describes a failed solve; the cancel branch below
        ' replaces it.
        helpMessage = "error trying to solve this model"


        Select Case yext
            Case "PRD"
                slvProdout()
            Case "WOR"
                slvWorkout()
            Case "STA"
                slvStatOut()
            Case "CAP"
                slvcapout()
            Case "DEC"
                ' DEC with submodel 3 returns here, so no solver runs and the cancel check below
                ' is skipped; windowopts also skips this same case.
                If submodel <= 2 Or submodel >= 4 Then
                    slvDecOut()
                Else
                    Exit Sub
                End If
            Case "BRE"
                slvbreakEvenOut()
            Case "FOR"
                slvForeout()
            ' Several codes share one solver: LOC with FAC, TRA with ASS, and INT with MIX.
            Case "LOC", "FAC"
                slvLocout()
            Case "TRA", "ASS"
                slvTransOut()
            Case "LAY"
                slvLayOut()
            Case "BAL"

                layerror = dataChecker(err)
                slvBalOut()
            Case "WAI"
                slvWaitOut()
            Case "REL"
                slvrelout()
            Case "LEA"
                slvexpout()
            Case "AGG"
                slvAggOut()

            Case "INV"
                slvInvOut()

            Case "MAT"
                slvMRPout()

            Case "LOT"
                slvlotout()
            Case "JOB"
                slvjobout()

            Case "LIN"
                slvLinOut()


            Case "PRO"

                Dim iserror As Boolean

                iserror = dataChecker(err)

                slvProjout()
            Case "QUA"
                slvSQCout()
            Case "SIM"
                slvsimout()
            Case "NET"
                slvNetOut()

            Case "INT", "MIX"

                slvIntOut()


            Case "GOA"
                slvgoalout()

            Case "MAR"
                slvMarkout()
            Case "GAM"
                slvGameout()

        End Select


        ' The cancel check runs after the solver, so it replaces whatever output1 held with one
        ' cell. The column is widened fourfold so the message fits, and output1 is made visible.
        If cancel_was_pushed Then
            ssCreate(output1.Problem, 1, 1)
            output1.Problem.Columns(0).Width = 4 * output1.Problem.Columns(0).Width

            output1.Problem(0, 0).Value = "Cancel was pushed - click Edit Data to return to data"
            helpMessage = "Solution canceled"
            output1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Later tests override earlier ones. For example "Breakeven Analysis" gives "BRE", "Lin
    ''' Prog..." gives "MIX", and "Production..." gives "PRD". The "Prod", "Asse" and "Sco" tests
    ''' are case-sensitive, unlike the "INT" and "LIN PROG" tests.
    ''' </summary>
    Public Sub getExtension(ByVal modname As String)

        ' changes modname (such as Breakeven Analysis) to proper yext (such as BRE)
        yext = UCase(leftx(modname, 3))

        If UCase(leftx(modname, 3)) = "INT" Then
            yext = "MIX"
        End If


        If UCase(leftx(modname, 8)) = "LIN PROG" Then
            yext = "MIX"
        End If


        If leftx(modname, 4) = "Prod" Then
            yext = "PRD"
        End If
        If leftx(modname, 4) = "Asse" Then
            yext = "BAL"
        End If
        If leftx(modname, 3) = "Sco" Then
            yext = "FAC"
        End If





        ' For book 5 the code is rebuilt from scratch at the next assignment to yext, so the
        ' Prod/Asse/Sco results above are discarded and only the INT rule is applied again.
        If booknumber = 5 Then

            Dim bi, xext, yroot As String


            bi = modname
            xext = UCase(leftx(bi, 4))
            yext = UCase(leftx(bi, 3))
            If UCase(leftx(modname, 3)) = "INT" Then
                yext = "MIX"
            End If
            Select Case xext
                ' These names keep their first three letters. "LOT " includes the trailing space,
                ' so only a name starting "Lot " followed by a space matches here.
                Case "BREA", "DECI", "FORE", "INVE", "LEAR", "LOCA", "LOT ", "PROJ", "SIMU", "STAT", "WAIT"

                Case "ASSE"
                    yext = "BAL"
                ' Supply-chain names are told apart by substring; "Inv" is tested first, so a name
                ' containing both picks INV. With neither, yext keeps "SUP" and a message is
                ' shown.
                Case "SUPP"

                    If InStr(modname, "Inv") > 0 Then
                        yext = "INV"
                    ElseIf InStr(modname, "Loc") > 0 Then
                        yext = "LOC"
                    Else
                        MsgBox("There is a problem with the supply chain names", , msgTitle)
                    End If

                Case "ACCE"
                    yext = "QUA"
                Case "FINA"
                    yext = "CAP"
                Case "FLEX"
                    yext = "LAY"
                ' Five letters tell "Linear..." (LIN) from any other "Line..." name, which goes to
                ' line balancing (BAL).
                Case "LINE"

                    yroot = UCase(leftx(bi, 5))
                    If yroot = "LINEA" Then
                        yext = "LIN"
                    Else
                        yext = "BAL"
                    End If
                Case "MEAS"
                    yext = "WOR"
                Case "PREF"
                    yext = "FAC"
                Case "PROC"
                    yext = "QUA"
                Case "PROD"
                    yext = "PRD"
                Case "RESO"
                    yext = "MAT"
                Case "SALE"
                    yext = "AGG"
                    submodel = 2
                Case "SCHE"
                    yext = "JOB"
                Case "TRAN"
                    ' The exact name "Transportation" keeps the "TRA" already taken from its first
                    ' three letters; every other TRAN name becomes AGG with submodel 2.
                    If UCase(bi) = "TRANSPORTATION METHOD (LOCATION)" Then
                        yext = "TRA"
                    ElseIf UCase(bi) = "TRANSPORTATION" Then
                    Else
                        yext = "AGG"
                        submodel = 2
                    End If
            End Select

        End If

    End Sub

    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        dataform.Problem.Focus()
    End Sub

    ''' <summary>
    ''' Clearing the selection keeps the tree from showing a lasting highlight (the red fore color
    ''' marks the current node) and returns focus to the data grid.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        TreeView1.SelectedNode = Nothing
        dataform.Problem.Focus()
    End Sub

    Private Sub TreeView1_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse

    End Sub

    ''' <summary>
    ''' Enter is forwarded to the data grid's key handler and suppressed so the tree does not also
    ''' act on it. While iStartEdit is set, every other key is forwarded too, without suppression.
    ''' </summary>
    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown


        If e.KeyCode = Keys.Enter Then
            TreeView1.SelectedNode = Nothing
            dataform.Problem.Focus()
            dataform.Problem_KeyDown(sender, e)
            e.SuppressKeyPress = True
        ElseIf iStartEdit Then
            TreeView1.SelectedNode = Nothing
            dataform.Problem.Focus()
            dataform.Problem_KeyDown(sender, e)
        End If

    End Sub

    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        dataform.Problem.Focus()
        TreeView1.SelectedNode = Nothing
    End Sub


    ''' <summary>
    ''' A top-level node whose text does not start with "Display" is a module. It is loaded with
    ''' setModule32, and then either started as a new file (no children) or expanded to show its
    ''' entries. A "Display..." node goes to HandleMenu instead. A child node loads its parent's
    ''' module and passes its Tag and text to handleSubs32 after fName is cleared.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim iwork As Integer

        ' Only top-level nodes are reset here, so a child node stays red until it is set again
        ' below.
        For Each node In TreeView1.Nodes
            node.forecolor = Color.Black
        Next

        e.Node.ForeColor = Color.Red

        If e.Node.Level = 0 Then

            If leftx(e.Node.Text, 7) <> "Display" Then

                If bi <> e.Node.Text Then TreeView1.CollapseAll()
                bi = e.Node.Text
                setModule32(e.Node.Text, 0)


                For Each nodex In TreeView1.Nodes
                    nodex.forecolor = Color.Black
                Next

                e.Node.ForeColor = Color.Red

                If e.Node.Nodes.Count = 0 Then
                    handleFiles32("id_new", 0)
                    nodeIsModel = True
                Else
                    e.Node.Expand()
                End If
            Else
                HandleMenu(e.Node.Text)
            End If
        Else
            If bi <> e.Node.Parent.Text Then TreeView1.CollapseAll()
            bi = e.Node.Parent.Text
            setModule32(e.Node.Parent.Text, 0)
            iwork = e.Node.Tag
            fName = ""
            handleSubs32(e.Node.Tag, e.Node.Text)

        End If


        ' Colors are reset again after the handlers have run. DoEvents processes pending window
        ' messages before the clicked node is marked red once more.
        For Each nodex In TreeView1.Nodes
            nodex.forecolor = Color.Black
        Next

        Application.DoEvents()
        e.Node.ForeColor = Color.Red

        TreeView1.SelectedNode = Nothing


    End Sub


    ''' <summary>
    ''' Opens the product web page in the default browser through the shell.
    ''' </summary>
    Private Sub OpenWebsiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenWebsitetsm.Click
        System.Diagnostics.Process.Start("http://portal.example/login.jsp")
    End Sub

    ''' <summary>
    ''' The menu item and the toolbar button share this handler; the button mirrors the menu's
    ''' checked state so the two stay in step. The calendar is shown as a child of this form and
    ''' restored to Normal in case it was minimized.
    ''' </summary>
    Private Sub CalendarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalendarTSM.Click, CalendarTSB.Click

        CalendarTSM.Checked = Not CalendarTSM.Checked
        CalendarTSB.Checked = CalendarTSM.Checked

        If CalendarTSM.Checked Then
            calendar.MdiParent = Me
            calendar.Show()

            calendar.WindowState = FormWindowState.Normal
        Else
            calendar.Hide()
        End If

    End Sub


    ''' <summary>
    ''' Dispatches on the sender's name reduced by stripToolName and lowercased, which must match
    ''' "cascade", "tile" or a window name. For a window name, its last character is the window
    ''' number, so "window3" gives 3.
    ''' </summary>
    Private Sub CASCADEtsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WINDOW7TSM.Click, WINDOW6TSM.Click, WINDOW5TSM.Click, WINDOW4TSM.Click, WINDOW3TSM.Click, WINDOW2TSM.Click, WINDOW1TSM.Click, Tiletsm.Click, CASCADEtsm.Click
        Dim tool As String
        Dim i, row, col As Integer

        tool = LCase(stripToolName(sender.name, 3))


        Select Case tool
            Case "cascade"

                ' Existing windows are opened from 6 down to 2 and window 1 last. Cascade also
                ' restores the graph window to Normal, while tile does not.
                If capgraph <> "" Then
                    graphout.WindowState = FormWindowState.Normal

                    graphout.graphsetup()
                End If
                If cap6 <> "" Then
                    openResultsWindow(6)
                End If
                If cap5 <> "" Then
                    openResultsWindow(5)
                End If
                If cap4 <> "" Then
                    openResultsWindow(4)
                End If
                If cap3 <> "" Then
                    openResultsWindow(3)
                End If
                If cap2 <> "" Then
                    openResultsWindow(2)
                End If

                openResultsWindow(1)
                LayoutMdi(MdiLayout.Cascade)
            Case "tile"
                If capgraph <> "" Then

                    graphout.graphsetup()
                End If
                If cap6 <> "" Then
                    openResultsWindow(6)
                End If
                If cap5 <> "" Then
                    openResultsWindow(5)
                End If
                If cap4 <> "" Then
                    openResultsWindow(4)
                End If
                If cap3 <> "" Then
                    openResultsWindow(3)
                End If
                If cap2 <> "" Then
                    openResultsWindow(2)
                End If

                openResultsWindow(1)
                LayoutMdi(MdiLayout.TileVertical)
            Case Else
                i = rightx(tool, 1)
                ' Each window is stepped 26 down and 22 right of the one before it, so output4
                ' sits at top 78, left 66.
                row = 26
                col = 22

                openResultsWindow(i)

                output1.Top = 0
                output1.Left = 0
                output2.Top = row
                output2.Left = col
                output3.Top = 2 * row
                output3.Left = 2 * col
                output4.Top = 3 * row
                output4.Left = 3 * col
                output5.Top = 4 * row
                output5.Left = 4 * col
                output6.Top = 5 * row
                output6.Left = 5 * col

        End Select

        ' Clearing the current cell on every grid removes the selection highlight left after
        ' rearranging.
        output1.Problem.CurrentCell = Nothing
        output2.Problem.CurrentCell = Nothing
        output3.Problem.CurrentCell = Nothing
        output4.Problem.CurrentCell = Nothing
        output5.Problem.CurrentCell = Nothing
        output6.Problem.CurrentCell = Nothing

    End Sub

    ''' <summary>
    ''' Only index 2 has any effect. It opens windows 2 to 6 in ascending order, but only those
    ''' whose caption is set, and then the graph, and tiles them vertically. Window 1 is not opened
    ''' here. On Error Resume Next lets any failing step be skipped so the rest still run.
    ''' </summary>
    Sub windowopts(ByVal index As Integer)
        On Error Resume Next

        If yext = "DEC" And submodel = 3 Then
            Exit Sub
        End If

        Select Case index

            Case 2


                If cap2 <> "" Then
                    openResultsWindow(2)
                End If
                If cap3 <> "" Then
                    openResultsWindow(3)
                End If
                If cap4 <> "" Then
                    openResultsWindow(4)
                End If
                If cap5 <> "" Then
                    openResultsWindow(5)
                End If
                If cap6 <> "" Then
                    openResultsWindow(6)
                End If

                If capgraph <> "" Then
                    graphout.graphsetup()
                End If
                LayoutMdi(MdiLayout.TileVertical)

        End Select

    End Sub

End Class
