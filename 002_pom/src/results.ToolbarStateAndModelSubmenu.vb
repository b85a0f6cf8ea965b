' Controls which menus and toolbars on the results form are enabled and visible, resets the form
' to its empty state, and builds the list of models for the current module. toolbarEnable32 takes
' a stage code (startup, data entry, solved, calculating, print preview) and switches groups of
' items; it calls disableMost to flip every item on both tool strips at once. clearForm hides the
' output frames and the annotation and data windows, and resets the title and the dialog filename.
' setModuleSubmenu32 reads the module code in yext and fills the shared submenu array plus local
' separator flags. It then copies those entries into the tree view, the new-file menu and the
' context menu, and returns the model count through iEnd.
Partial Public Class results
    Inherits Form

    ''' <summary>
    ''' Each stage code changes only the items its case names; every other item keeps the state it
    ''' had. Codes 3 and 5 share one branch. Every code, including one outside 1 to 6, still runs
    ''' the OpenText and Example lines after the Select.
    ''' </summary>
    Sub toolbarEnable32(ByVal enable_type As Integer)
        Dim enable As Boolean

        Select Case enable_type
            Case 1  'at startup, no files opened
                enable = False
                TOPICHELPtsm.Enabled = enable
                PasteFromMyomlabTSM.Enabled = enable
                PasteFromMyOMtsm.Enabled = enable
                myOMlabPasteTSB.Enabled = enable
                EDITtsm.Enabled = enable
                WINDOWtsm.Enabled = enable
                WINDOWtsm.Visible = False
                copyCellTSB.enabled = WINDOWtsm.Enabled
                FORMATtsm.Enabled = enable
                ' With False, every item on both tool strips goes off here, so the True
                ' assignments below turn back on only the buttons wanted before any file is open.
                disableMost(enable)
                For Each item In FileTSM.DropDownItems
                    item.enabled = enable
                Next
                newTSB.Enabled = True
                NEWTSM.Enabled = True
                openTSB.Enabled = True
                OPENTSM.Enabled = True

                EXITTSM.Enabled = True
                file1TSM.Enabled = True
                File2TSM.Enabled = True
                File3TSM.Enabled = True
                File4TSM.Enabled = True
                calculatorTSB.Enabled = True
                snipTSB.Enabled = True
                CalendarTSB.Enabled = True
                NormalTSB.Enabled = True
                ANNOTATEtsm.Enabled = False
                PasteFromMyOMtsm.Enabled = enable
                myLinkTSB.Enabled = True
                ' Because enable is False here, the step and end-solve commands are hidden rather
                ' than just greyed out.
                STEPTSM.Visible = enable
                stepTSB.Visible = enable
                endSolvetsm.Visible = enable
                endSolveTSB.Visible = enable
                HelpTSB.Enabled = True
            Case 2      'data screen open, ready for data
                ' Restores the "&Solve" caption; Case 4 tests for the "&Finish" caption to decide
                ' whether to touch the solve commands.
                SOLVETSM.Text = "&Solve"
                solveTSB.Text = "&Solve"
                TOPICHELPtsm.Enabled = True
                SolveDecTreeTSM.Enabled = False
                WINDOWtsm.Visible = False
                SolveDecTreeTSM.Visible = True
                solveTSB.Visible = True
                endSolveTSB.Visible = False
                SOLVETSM.Visible = True
                endSolvetsm.Visible = False

                NEWmenuTSM.Enabled = True
                newmenuTSB.Enabled = True
                NextFileTSB.Enabled = True

                ' For MAR and LAY, the insert and delete captions tell the user that a row and its
                ' matching column change together; other modules get the plain row or column
                ' wording.
                If yext = "MAR" Or yext = "LAY" Then
                    InsertRowsTSM.Text = "&Insert Row (and column)"
                    InsertColumnsTSM.Text = "&Insert Column (and row)"
                    DeleteRowsTSM.Text = "&Delete Row (and column)"
                    DeleteColumnsTSM.Text = "&Delete Column (and row)"
                Else
                    InsertRowsTSM.Text = "&Insert Row(s)"
                    InsertColumnsTSM.Text = "&Insert Column(s)"

                    DeleteRowsTSM.Text = "&Delete Row(s)"
                    DeleteColumnsTSM.Text = "&Delete Column(s)"
                End If
                ' LIN and TRA show the step commands but keep them disabled until a solution is
                ' finished, when Case 3/5 enables them; every other module hides them.
                If yext = "LIN" Or yext = "TRA" Then
                    STEPTSM.Enabled = False
                    STEPTSM.Visible = True
                    stepTSB.Enabled = False
                    stepTSB.Visible = True
                Else
                    STEPTSM.Enabled = False
                    STEPTSM.Visible = False
                    stepTSB.Enabled = False
                    stepTSB.Visible = False
                End If
                ' New data starts with no notes: annotation commands are off, the annotation text
                ' box is hidden and the annotation string is emptied.
                ANNOTATEtsm.Enabled = False
                annotateTSB.Enabled = False
                Me.AnnotationText.Visible = False
                annotation = ""

            Case 3, 5   'completed a solution

                Dim io1, io2, io3, io4 As Boolean
                io1 = InsertRowsTSM.Enabled
                io2 = InsertColumnsTSM.Enabled
                io3 = DeleteRowsTSM.Enabled
                io4 = DeleteColumnsTSM.Enabled
                InsertRowsTSM.Enabled = True
                InsertColumnsTSM.Enabled = True
                DeleteRowsTSM.Enabled = True
                dataform.deleteRowTSM.Enabled = DeleteRowsTSM.Enabled
                DeleteColumnsTSM.Enabled = True
                enable = True   'enable is a Boolean
                pasteTSB.Enabled = enable
                PasteFromMyomlabTSM.Enabled = enable
                PasteFromMyOMtsm.Enabled = enable
                myOMlabPasteTSB.Enabled = enable
                SOLVETSM.Enabled = enable
                solveTSB.Enabled = enable
                endSolvetsm.Enabled = Not (enable)
                EDITtsm.Enabled = enable
                FORMATtsm.Enabled = enable
                ' With True, every item on both tool strips and the seven decimal buttons is
                ' enabled again after a solution.
                disableMost(enable)
                CLOSETSM.Enabled = True
                SaveTSM.Enabled = True
                SAVEASTSM.Enabled = True
                EXCELTSM.Enabled = True
                PRINTTSM.Enabled = True
                SOLVETSM.Enabled = True
                ' Once solved, LIN and TRA get working step commands; other modules keep them
                ' hidden.
                If yext = "LIN" Or yext = "TRA" Then
                    STEPTSM.Enabled = True
                    STEPTSM.Visible = True
                    stepTSB.Enabled = True
                    stepTSB.Visible = True
                Else
                    STEPTSM.Enabled = False
                    STEPTSM.Visible = False
                    stepTSB.Enabled = False
                    stepTSB.Visible = False
                End If
                WINDOWtsm.Visible = False
                SolveDecTreeTSM.Visible = True
                WINDOWtsm.Enabled = True
                copyCellTSB.enabled = WINDOWtsm.Enabled
                ' enable is True, so solve is shown and enabled while end-solve is hidden and
                ' disabled, since Not(True) is False.
                SOLVETSM.Enabled = enable
                solveTSB.Enabled = enable
                endSolvetsm.Enabled = Not (enable)
                SOLVETSM.Visible = enable
                solveTSB.Visible = enable
                endSolvetsm.Visible = Not (enable)
                endSolveTSB.Visible = Not (enable)
                InsertRowsTSM.Enabled = io1
                InsertColumnsTSM.Enabled = io2
                DeleteRowsTSM.Enabled = io3
                dataform.deleteRowTSM.Enabled = DeleteRowsTSM.Enabled
                DeleteColumnsTSM.Enabled = io4
                ' Annotation becomes available only after a solution exists; Case 2 turns it off
                ' again when new data is entered.
                ANNOTATEtsm.Enabled = True
                annotateTSB.Enabled = True
                ' Options, disabled by a step, come back with new data or the end of the solution.
                OptionsTSM.Enabled = True

            ' Only the items named in this case change; the formatting buttons are switched on at
            ' the end of it.
            Case 4 ' disables all toolbars and menus when calculations are in progress
                enable = False
                pasteTSB.Enabled = enable
                PasteFromMyomlabTSM.Enabled = enable
                PasteFromMyOMtsm.Enabled = enable
                myOMlabPasteTSB.Enabled = enable

                ' When the solve caption reads "&Finish", the solve and end-solve commands are
                ' left as they are; any other caption disables solve and enables end-solve.
                If SOLVETSM.Text <> "&Finish" Then
                    SOLVETSM.Enabled = enable
                    solveTSB.Enabled = enable
                    endSolvetsm.Enabled = Not (enable)

                End If

                EDITtsm.Enabled = enable

                ' The Window menu takes the place of the decision-tree solve item, and the
                ' copy-cell button follows the Window menu's enabled state.
                WINDOWtsm.Enabled = True
                SolveDecTreeTSM.Visible = False
                WINDOWtsm.Visible = True
                copyCellTSB.enabled = WINDOWtsm.Enabled

                enable = True
                BoldTSB.Enabled = enable
                italicTSB.Enabled = enable
                UnderlineTSB.Enabled = enable
                alignLeftTSB.Enabled = enable
                alignRightTSB.Enabled = enable
                alignCenterTSB.Enabled = enable
                ForeColorTSB.Enabled = enable
            Case 6 ' print preview
                ' Print preview turns off paste and the text formatting buttons; everything else
                ' keeps its current state.
                enable = False
                PasteFromMyomlabTSM.Enabled = enable
                PasteFromMyOMtsm.Enabled = enable
                myOMlabPasteTSB.Enabled = enable
                BoldTSB.Enabled = enable
                italicTSB.Enabled = enable
                UnderlineTSB.Enabled = enable
                alignLeftTSB.Enabled = enable
                alignRightTSB.Enabled = enable
                alignCenterTSB.Enabled = enable
        End Select

        ' Open-text and the example button follow OPENTSM. For example, after code 1 sets OPENTSM
        ' to True, both become enabled.
        OpenTextTSM.Enabled = OPENTSM.Enabled
        ExampleTSB.Enabled = OpenTextTSM.Enabled
        ' The example button is only ever made visible here, when booknumber is 2; this routine
        ' never hides it.
        If booknumber = 2 Then ExampleTSB.Visible = True
    End Sub
    ''' <summary>
    ''' Sets Enabled to tf on each item of ToolStrip1 and toolstrip2, and also on the seven buttons
    ''' Dec0TSB to Dec6TSB. Callers then override single items after this call.
    ''' </summary>
    Sub disableMost(ByVal tf As Boolean)
        For Each o In ToolStrip1.items
            o.Enabled = tf
        Next
        For Each o In toolstrip2.items
            o.Enabled = tf
        Next
        Dec0TSB.Enabled = tf
        Dec1TSB.Enabled = tf
        Dec2TSB.Enabled = tf
        Dec3TSB.Enabled = tf
        Dec4TSB.Enabled = tf
        Dec5TSB.Enabled = tf
        Dec6TSB.Enabled = tf
    End Sub
    Sub clearForm()
        Me.Text = Progname
        StatusBarLabel2.Text = "Empty Module Screen"
        ' The prompt to open or create a file is shown unless yext is empty or "DIS"; the -1 is
        ' passed to set_instruction unchanged.
        If yext <> "" And yext <> "DIS" Then set_instruction( _
                            "Select FILE from the menu bar and either create a NEW file or OPEN an already existing file.", -1)

        'Hide the output tables and, perhaps, the parameters
        Frames0.Enabled = False
        ' All ten output frames are disabled and hidden, so no results from a previous file remain
        ' on screen.
        Frames0.Visible = False
        Frames1.Enabled = False
        Frames1.Visible = False
        Frames2.Enabled = False
        Frames2.Visible = False
        frames3.Enabled = False
        frames3.Visible = False
        Frames4.Enabled = False
        Frames4.Visible = False
        Frames5.Enabled = False
        Frames5.Visible = False
        Frames6.Enabled = False
        Frames6.Visible = False
        Frames7.Enabled = False
        Frames7.Visible = False
        frames8.Enabled = False
        frames8.Visible = False
        Frames9.Enabled = False
        Frames9.Visible = False

        'Hide the Output Screen (it is possible that it isn't presenty)
        On Error Resume Next
        ' On Error Resume Next lets the reset continue even if hiding or retitling these windows
        ' raises an error.
        If frmAnnotate.Visible Then frmAnnotate.Hide()
        ' The data window is renamed "Data Table" only when atLoad is set.
        If atLoad Then dataform.Text = "Data Table"
        On Error Resume Next
        If dataform.Visible Then dataform.Hide()

        'Internal Variables to Default Values
        CMDialog1.FileName = ""
        ' The title keeps the plain program name from the first line of this routine unless fName
        ' holds a name, which is then appended.
        If fName <> "" Then Me.Text = Progname & " - " & fName
        iStartEdit = False ' helps when subroutine is reloaded.
    End Sub

    ''' <summary>
    ''' On entry, iEnd is the index of the current model (used to look up submodname); on return, it
    ''' is the number of models listed. For example, yext "STA" returns iEnd 5, with submenu(1) to
    ''' submenu(5) filled.
    ''' </summary>
    Sub setModuleSubmenu32(ByVal Complete As Boolean, ByVal buildTree As Boolean, ByRef iEnd As Integer)
        '--------------Defines the submenus INDEX choices------------
        '-------Define Submenu Choices------------
        Dim dropline(20) As Boolean
        Dim io As Object
        ' otemp keeps the incoming index for the submodname lookups in DEC, WAI, INV and QUA.
        Dim otemp As Integer = iEnd
        iEnd = 0
        ' A module with no list (LOT, or an unmatched code) leaves iEnd 0 and submenu holding only
        ' empty entries, so no model items are added below.
        ReDim submenu(1)
        submenu(0) = ""
        Dim spot As String
        spot = yext
        Select Case spot
            Case "EXI" 'Exits the program
                ' EXI passes control to handleFiles32 and returns before any tree or menu is
                ' built.
                Call handleFiles32("id_exit", 0)
                Exit Sub
            Case "STA"
                iEnd = 5
                ReDim submenu(iEnd)
                submenu(1) = "Data Analysis: Mean, Variance, etc."
                submenu(2) = "Normal Distribution"
                submenu(3) = "Binomial Distribution"
                submenu(4) = "Poisson Distribution"
                submenu(5) = "Exponential Distribution"
            Case "DEC"
                iEnd = 4
                ReDim submenu(iEnd)

                submenu(1) = "Decision Tables"
                submenu(2) = "Decision Trees"
                dropline(3) = True
                submenu(3) = "Single-Period Model"
                dropline(4) = True
                submenu(4) = "Factor Rating"
                ' submodname is read from the four-item captions, before the booknumber 5 relabel.
                ' For example, otemp 2 gives "Decision Trees".
                submodname = submenu(otemp)

                ' booknumber 5 keeps three items; dropline(3) stays True, so a separator still
                ' comes before "Preference Matrix".
                If booknumber = 5 Then
                    submenu(1) = "Decision Tables"
                    dropline(2) = False
                    submenu(2) = "Decision Trees (Graphical)"
                    submenu(3) = "Preference Matrix"
                    iEnd = 3
                End If
            Case "BRE"
                iEnd = 3
                ReDim submenu(iEnd)
                submenu(1) = "Crossover/Cost-Volume Analysis"
                submenu(2) = "Breakeven Analysis (Cost vs. Revenue)"
                submenu(3) = "Multiproduct Break-Even Analysis"
            Case "FOR"
                iEnd = 4
                ReDim submenu(iEnd)
                submenu(1) = "Time Series Analysis"
                submenu(2) = "Least Squares - Simple and Multiple Regression"
                submenu(3) = "Regression Projector"
                submenu(4) = "Error Analysis"
            Case "LOC"
                iEnd = 4
                ReDim submenu(iEnd)
                submenu(1) = "Factor Rating"
                dropline(2) = True
                submenu(2) = "One Dimensional Siting"
                submenu(3) = "Center of Gravity"
                dropline(4) = True
                submenu(4) = "Locational Cost-volume Analysis"
                ' When Render is set and Complete is not, the list shrinks to three items and both
                ' separators are cleared.
                If Render And Not (Complete) Then
                    iEnd = 3
                    dropline(2) = False
                    dropline(4) = False
                    submenu(1) = "Factor Rating"
                    submenu(2) = "Center of Gravity"
                    submenu(3) = "Break-even Analysis"
                End If
                ' Runs after the Render branch, so these labels replace it whenever Eldavex or
                ' Zalriro is set.
                If Eldavex Or Zalriro Then
                    iEnd = 3
                    dropline(2) = False
                    dropline(4) = False
                    submenu(1) = "Weighting Method"
                    submenu(2) = "Center of Gravity"
                    submenu(3) = "Break-Even Analysis"
                End If
            Case "WAI"

                ' Nine queue models by default; the blocks below relabel or shorten the list
                ' depending on Render, booknumber and Eldavex.
                iEnd = 9
                ReDim submenu(iEnd)
                submenu(1) = "M/M/1  (exponential service times)"
                submenu(2) = "M/D/1  (constant service times)"
                submenu(3) = "M/G/1  (general service times)"
                submenu(4) = "M/Ek/1 (Erlang-k Service Times)"
                submenu(5) = "M/M/s"
                submenu(6) = "M/M/1 with a Finite System Size"
                submenu(7) = "M/M/s with a Finite System Size"
                submenu(8) = "M/M/1 with a Finite Population"
                submenu(9) = "M/M/s with a Finite Population"
                ' submodname comes from the full nine captions, before any relabel below.
                submodname = submenu(otemp)

                ' Render without Complete cuts the list to four items.
                If Render And Not (Complete) Then
                    submenu(1) = "Single-channel System (M/M/1)"
                    submenu(2) = "Constant Service Times (M/D/1)"
                    submenu(3) = "Multichannel System (M/M/s)"
                    submenu(4) = "Limited Population Model"
                    iEnd = 4
                End If
                ' booknumber 2 renames only the first four entries and leaves iEnd unchanged. It
                ' stays 4 after the Render branch; otherwise it is 9, and items 5 to 9 keep their
                ' default captions.
                If booknumber = 2 Then
                    submenu(1) = "Single-server system (M/M/1)"
                    submenu(2) = "Constant Service Times (M/D/1)"
                    submenu(3) = "Multiple-server queue (M/M/S)"
                    submenu(4) = "Finite Population (M/M/1 with Finite Source)"
                End If
                ' Runs after the Render and booknumber branches, so its labels and count of 7
                ' win whenever Eldavex is set.
                If Eldavex Then
                    iEnd = 7
                    submenu(1) = "Single-Server Model"
                    submenu(2) = "Constant Service Times"
                    submenu(3) = "General Service Times"
                    submenu(4) = "Erlang-k Service Times"
                    submenu(5) = "Multiple-Server Model"
                    submenu(7) = "Finite System Size Model"
                    submenu(6) = "Finite-Source Model"
                End If
            Case "LEA"
                iEnd = 2
                ReDim submenu(iEnd)
                submenu(1) = "Determine Times Given a Learning Coefficient"
                submenu(2) = "Determine Learning Coefficient Given Times"
            Case "INV"
                ' Eleven inventory models by default, with separators before items 6, 7, 9 and 10.
                iEnd = 11
                ReDim submenu(iEnd)
                submenu(1) = "Economic Order Quantity (EOQ) Model"
                submenu(2) = "Production Order Quantity (POQ) Model"
                If booknumber = 5 Then submenu(2) = "Economic Production Lot Size Model"
                submenu(3) = "Back Order Inventory Model"
                submenu(4) = "Production with Backorders Model"
                submenu(5) = "Quantity Discount Model"
                dropline(6) = True
                submenu(6) = "ABC Analysis"
                dropline(7) = True
                submenu(7) = "Reorder Point/Safety Stock (Normal Distribution)"
                submenu(8) = "Reorder Point/Safety Stock (Discrete Distribution)"
                dropline(9) = True
                submenu(9) = "Kanban computation"
                dropline(10) = True
                submenu(10) = "Single Period Inventory (Discrete Distribution)"
                submenu(11) = "Single Period Inventory (Normal Distribution)"
                submodname = submenu(otemp)

                ' The short nine-item list moves the separators to 4, 5, 7 and 8. Flags 6, 7 and
                ' 9, set earlier, are cleared, and flag 10 stays True but lies beyond iEnd 9.
                If (Render Or Eldavex) And Not (Complete) Then
                    dropline(6) = False
                    dropline(7) = False
                    submenu(1) = "Economic Order Quantity(EOQ) Model"
                    submenu(2) = "Production Order Quantity Model"
                    If Eldavex Then submenu(2) = "Economic Production Lot Size Model"
                    ' Comes after the Eldavex caption, so edition 3 wins when both apply.
                    If booknumber = 3 Then submenu(2) = "Production Run Model"
                    submenu(3) = "Quantity Discount (EOQ) Model"
                    dropline(4) = True
                    submenu(4) = "ABC Analysis"
                    dropline(5) = True
                    submenu(5) = "Reorder Point/Safety Stock (Normal Distribution)"
                    submenu(6) = "Reorder Point/Safety Stock (Discrete Distribution)"
                    dropline(7) = True
                    submenu(7) = "Kanban computation"
                    dropline(8) = True
                    submenu(8) = "Single Period Inventory (Discrete Distribution)"
                    submenu(9) = "Single Period Inventory (Normal Distribution)"
                    dropline(9) = False
                    iEnd = 9
                End If
            Case "LOT"
                ' LOT fills only the parameter names extraname(0) to extraname(5); iEnd stays 0,
                ' so the plain NEW items are shown below.
                ReDim extraname(5)
                extraname(0) = "ParameterS"
                extraname(1) = "Holding/Carrying Cost"
                extraname(2) = "Setup Cost"
                extraname(4) = "Initial Inventory"
                extraname(5) = "Lead time"
                extraname(3) = "Stockout cost"
            Case "AGG"
                iEnd = 2
                ReDim submenu(iEnd)
                submenu(1) = "Aggregate Planning"
                submenu(2) = "Transportation Model"
                ' AGG fills ten parameter names alongside its two models.
                ReDim extraname(9)
                extraname(0) = "ParameterS"
                extraname(1) = "Regular time"
                extraname(2) = "Overtime"
                extraname(3) = "Subcontracting"
                extraname(4) = "Holding/carrying cost"
                extraname(5) = "Shortage cost"

                ' minmaxtog 1 names the shortage parameter "Lost sales cost"; any other value
                ' names it "Backorder cost". Either one overwrites the label set just above.
                If minmaxtog <> 1 Then
                    extraname(5) = "Backorder cost"
                Else : extraname(5) = "Lost sales cost"
                End If
                extraname(6) = "Increase cost"
                extraname(7) = "Decrease cost"
                extraname(8) = "Initial Inventory"
                extraname(9) = "Units last period"
            Case "CPM", "PRO"
                ' CPM and PRO share the same six project models.
                iEnd = 6
                ReDim submenu(iEnd)
                submenu(1) = "Single Time Estimate"
                submenu(2) = "Three Time Estimate"
                submenu(3) = "Crashing"
                submenu(4) = "Cost Budgeting"
                submenu(5) = "Mean, Std dev given"
                submenu(6) = "Mean, Variance given"
            Case "QUA"
                ' QUA has three layouts: booknumber 5 and 2 have their own blocks below, and any
                ' other book gets these seven items with separators before 4 and 7.
                If booknumber <> 5 And booknumber <> 2 Then
                    iEnd = 7
                    ReDim submenu(iEnd)
                    submenu(1) = "Acceptance sampling"
                    submenu(2) = "Variables sampling"
                    submenu(3) = "Operating Char(OC) and Ave Outgoing Qual(AOQ) Curves"
                    dropline(4) = True
                    submenu(4) = "p-Charts"
                    submenu(5) = "x-bar and R-bar Charts"
                    submenu(6) = "c-Charts"
                    dropline(7) = True
                    submenu(7) = "Process capability, Cp and Cpk"
                    submodname = submenu(otemp)
                End If
                If booknumber = 5 Then

                    ' For booknumber 5, the first three characters of modname choose the list:
                    ' "Acc" gives the two sampling items, anything else gives the four chart
                    ' items.
                    If leftx(modname, 3) = "Acc" Then
                        iEnd = 2
                        ReDim submenu(iEnd)
                        submenu(1) = "Acceptance Sampling"
                        submenu(2) = "Operating Characteristic Curves"
                    Else : iEnd = 4
                        ReDim submenu(iEnd)
                        submenu(1) = "p-charts"
                        submenu(2) = "x-bar Charts"
                        submenu(3) = "c-charts"
                        dropline(4) = True
                        submenu(4) = "Process Capability, Cpk"
                    End If
                End If
                ' booknumber 2 lists the charts first and sampling last, with separators before
                ' items 4 and 5.
                If booknumber = 2 Then
                    iEnd = 7
                    ReDim submenu(iEnd)
                    submenu(5) = "Acceptance sampling"
                    submenu(6) = "Variables sampling"
                    submenu(7) = "Operating Char(OC) and Ave Outgoing Qual(AOQ) Curves"
                    dropline(4) = True
                    submenu(1) = "p-Charts"
                    submenu(2) = "x-bar and R-bar Charts"
                    submenu(3) = "c-Charts"
                    dropline(5) = True
                    submenu(4) = "Process capability, Cp and Cpk"
                    submodname = submenu(otemp)
                End If
            Case "NET"
                ' The order of these assignments does not matter; only the index sets each item's
                ' position.
                iEnd = 3
                ReDim submenu(iEnd)
                submenu(2) = "Shortest Route"
                submenu(1) = "Minimum Spanning Tree"
                submenu(3) = "Maximal Flow"
            Case "REL"
                iEnd = 5
                ReDim submenu(iEnd)
                submenu(1) = "Mixed"
                submenu(2) = "Parallel Components Only"
                submenu(3) = "Serial Components Only"
                submenu(4) = "Identical Parallel Components"
                submenu(5) = "Identical Serial Components"
            Case "WOR"
                iEnd = 3
                ReDim submenu(iEnd)
                submenu(1) = "Time Study"
                submenu(2) = "Sample Size for Time Studies"
                submenu(3) = "Sample Size for Work Sampling"
        End Select
        ' The module's node, added last to the tree, gets the models as children.
        If buildTree Then
            ' Each child's Tag holds its 1-based model index, the same number the menu items carry
            ' in their Tag.
            For io = 1 To iEnd
                TreeView1.Nodes(TreeView1.Nodes.Count - 1).Nodes.Add(submenu(io)).Tag = io
            Next
        End If
        'Add submenu to submenubar
        Dim i As Integer
        i = iEnd
        Dim newmenu As New MenuItem

        i = iEnd
        Dim subTSMenu = NEWmenuTSM
        Dim subTSM As ToolStripMenuItem
        With subTSMenu
            .DropDownItems.Clear()
            ' The list is rebuilt from scratch after Clear, so items from the previous module
            ' never build up. Each item runs NEWMenuTSM_Click and carries its index in Tag, and a
            ' "-" entry, which the tool strip turns into a separator, is added ahead of any item
            ' whose dropline flag is True.
            For io = 1 To i
                subTSM = New ToolStripMenuItem
                'with definitiaionsTSM
                If dropline(io) Then .DropDownItems.Add("-")
                'first define the objects properties
                AddHandler subTSM.Click, AddressOf NEWMenuTSM_Click
                With subTSM
                    .Text = submenu(io)
                    .Tag = io
                End With
                'end with definitionsTSM

                .DropDownItems.Add(subTSM)
            Next
        End With

        ' The context menu gets the same items, separators, tags and handler, so right-click
        ' offers the same model choices as the NEW submenu.
        Dim SubTSMenuR = ContextMenuStripSubModels
        i = iEnd

        With SubTSMenuR
            .Items.Clear()
            For io = 1 To i
                subTSM = New ToolStripMenuItem
                'with definitiaionsTSM
                If dropline(io) Then .Items.Add("-")
                'first define the objects properties
                AddHandler subTSM.Click, AddressOf NEWMenuTSM_Click
                With subTSM
                    .Text = submenu(io)
                    .Tag = io
                End With
                'end with definitionsTSM

                .Items.Add(subTSM)
            Next
        End With
        ' With at least one model, the plain NEW commands are swapped for their submenu versions;
        ' iEnd 0 restores the plain NEW commands.
        If iEnd > 0 Then
            NEWTSM.Visible = False
            newTSB.Visible = False
            NEWmenuTSM.Visible = True
            newmenuTSB.Visible = True
        Else : NEWTSM.Visible = True
            newTSB.Visible = True
            NEWmenuTSM.Visible = False
            newmenuTSB.Visible = False
        End If

    End Sub
End Class
