' Collects the settings for a new problem, or a new title for an existing one, before the data
' screen is built. activateV5 reads shared globals (yext, submodel, booknumber, Eldavex, Render,
' call_create) and uses them to fill the help text through createOverview, build the caption from
' submenu, label the Frame1 options, set the row and column count ranges, and enable tabs. The
' option and name handlers write the user's choices into shared variables (create_option,
' rNameOption, cNameoption). finished_OK validates, stores the title and objective, and closes.
' The Load and Shown handlers both call activateV5, and the active_called flag makes the second
' call return at once.
Imports System.IO
Imports System.Math

Public Class Create

    Dim noloop As Object 'Variant
    ''' <summary>
    ''' Instruction-line text captured by activateV5 before it appends its own hints;
    ''' cancelButton_Click puts it back.
    ''' </summary>
    Dim oldmes As String 'Similar to the earlier Title instruction
    ''' <summary>
    ''' Status bar text captured by activateV5 before it writes "Problem creation screen" or "Title
    ''' change screen"; Form_Deactivate restores it.
    ''' </summary>
    Dim temp_caption As String
    ''' <summary>
    ''' Re-entry guard for activateV5. Form_Load sets it True after its own call, so the call in
    ''' Create_Shown returns immediately. Create_Shown then clears it so that a later call does the
    ''' full setup again.
    ''' </summary>
    Dim active_called As Boolean
    ''' <summary>
    ''' Copy of minmaxtog taken when the creation screen is set up, because activateV5 overwrites
    ''' minmaxtog with -1 while the screen is open.
    ''' </summary>
    Dim minmaxtemp As Integer
    ''' <summary>
    ''' Title as it was when the form was activated in title-change mode; btnCancelTitle_Click
    ''' restores it.
    ''' </summary>
    Dim tempTitle As String
    ''' <summary>
    ''' Set by Text3_KeyPress on any accepted key; finished_OK turns it into dataHasBeenModified.
    ''' </summary>
    Dim titleHasBeenChanged As Boolean
    Dim hscroll1TextChange As Object 'Variant
    ''' <summary>
    ''' Index of the last tab page that was entered while enabled. The TabPage Enter handlers send
    ''' the selection back here when a disabled page is entered.
    ''' </summary>
    Dim currentTab As Integer

    ''' <summary>
    ''' Abandons the screen. It restores the saved instruction text and the saved minmaxtog, then
    ''' hides the form rather than closing it. Clearing call_create means code that tests it next
    ''' sees the title-change case, not the creation case.
    ''' </summary>
    Private Sub cancelButton_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cancelButtonx.Click, cancelButtonx.Click

        set_instruction(oldmes, -1)
        call_create = False
        ' Undoes the -1 that activateV5 stored while the creation screen was showing. Without
        ' this, the previous objective choice would be lost on cancel.
        minmaxtog = minmaxtemp
        Me.Hide()
    End Sub

    Private Sub Cancelbutton_GotFocus()

        set_instruction("Use the cancel button to return to the Main Menu.", -2)

    End Sub

    ''' <summary>
    ''' Validates the counts, then commits the screen's choices to shared state. A rejected check
    ''' shows a message and exits before Close, so the form stays open and no global is changed.
    ''' Otherwise the column count is copied to createHscrolls2Value. The form is closed, and the
    ''' title, objective and refresh logic then run in the same call.
    ''' </summary>
    Private Sub finished_OK()
        'Locks in change
        Dim i As Integer
        Dim temp As Single

        ' For the FOR regression case (submodel 2), observations must exceed variables by at least
        ' 2. With 3 variables, 4 observations fail (4 <= 3+1) and 5 pass.
        For i = 1 To 2
            temp = Convert.ToSingle(hScrolls1.Value)
            If yext = "FOR" And submodel = 2 And hScrolls1.Value <= (hScrolls2.Value + 1) Then
                MsgBox("The number of observations must be at least 2 greater " & _
                    "than the number of variables")
                Exit Sub
            Else
                createHscrolls2Value = hScrolls2.Value
            End If
        Next
        ' Close does not end this method, so every assignment below still runs after the form is
        ' gone from view.
        Me.Close()

        icreate = True
        yptitle = Me.Text3.Text
        ' An empty title is stored as "(untitled)" instead of an empty string.
        If yptitle = "" Then yptitle = "(untitled)"

        ' Frame1 is enabled only when activateV5 set up an option frame for this module in
        ' creation mode; it is disabled for unlisted modules and for title changes. The chosen
        ' option maps to minmaxtog 1, 2 or 3. The first two choices are also mirrored onto the
        ' matching option buttons on the results form.
        If Me.Frame1.Enabled = True Then
            If Me.option11.Checked = True Then
                minmaxtog = 1
                results.option3d11.Checked = True
            ElseIf Me.option12.Checked = True Then
                minmaxtog = 2
                results.option3D12.Checked = True
            Else
                minmaxtog = 3
            End If
        End If
        ' Any accepted keystroke in the title box counts as a modification of the problem data.
        If titleHasBeenChanged = True Then dataHasBeenModified = True
        Close()
        ' The DEC submodel 3 screen is redrawn here. It is reset when a new problem was created
        ' and redrawn in place when only the title changed. call_create must still hold its value
        ' at this point, which is why it is cleared afterwards.
        If yext = "DEC" And submodel = 3 Then
            'Need to refresh the screen
            If call_create = True Then
                frmDecTree.resetTree()
            Else
                frmDecTree.drawGraph(False)
            End If
        End If
        call_create = False
    End Sub

    Private Sub OKbutton_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles OKbutton.Click

        finished_OK()

    End Sub

    ''' <summary>
    ''' Shared handler for the column-name option buttons. Each button's Tag holds its option
    ''' number, which becomes cNameoption. Option 4 enables the month list so a start month can be
    ''' picked. Option 5 shows Text12 for typed names. Any other number disables the list and hides
    ''' the box.
    ''' </summary>
    Private Sub cName_CheckedChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cName0.CheckedChanged, _
        cName1.CheckedChanged, cName2.CheckedChanged, cName3.CheckedChanged, _
        cName5.CheckedChanged, Cname4.CheckedChanged

        Dim Index As Integer
        ' Tag is read late-bound and converted to Integer, so each button's Tag must hold a whole
        ' number.
        Index = sender.tag
        cNameoption = Index

        If Index = 4 Then
            Monthlst2.Enabled = True
            Monthlst2.Select()
        Else
            Monthlst2.Enabled = False
        End If

        If Index = 5 Then
            Text12.Visible = True
            Text12.Select()
        Else
            Text12.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Opens the register dialog on its second page with defaultTitle highlighted. ShowDialog
    ''' blocks, so the colour reset and the title reload run only after that dialog closes. The
    ''' title box is then refilled from defTitle.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Command1.Click

        register.TabControl1.SelectedIndex = 1
        register.defaultTitle.BackColor = System.Drawing.Color.Aqua
        register.defaultTitle.Select()

        register.ShowDialog()
        register.defaultTitle.BackColor = System.Drawing.Color.White

        Text3.Text = defTitle


    End Sub

    Private Sub Command1_GotFocus()

        set_instruction("Use this button to create default titles for all new problems.", -2)

    End Sub

    ''' <summary>
    ''' Centres the form over the results window. For example, if results is 1000 wide at Left 100
    ''' and this form is 700 wide, tmp is 300 and Left becomes 250. It then runs activateV5, clears
    ''' the guard and puts the caret in the title box. On Error Resume Next lets any failing line be
    ''' skipped.
    ''' </summary>
    Private Sub Form_Activate()

        'Called when the Window receives the focus
        On Error Resume Next
        Dim tmp As Integer = results.Width - Width
        Left = (results.Left + tmp / 2)
        tmp = results.Height - Height
        Top = results.Top + tmp / 2
        activateV5()
        active_called = False
        Text3.Select()

    End Sub

    Private Sub Form_Deactivate()

        ' Puts back the status bar text that activateV5 replaced.
        results.StatusBarLabel2.Text = temp_caption

    End Sub

    ''' <summary>
    ''' Turns the Enter key (code 13) into a Tab keystroke, so Enter moves focus to the next
    ''' control.
    ''' </summary>
    Private Sub Form_KeyPress(ByVal KeyAscii As Integer)

        If KeyAscii = 13 Then
            KeyAscii = 0
            SendKeys.Send("{tab}")
        End If

    End Sub

    ''' <summary>
    ''' One-time setup when the form loads. It fills both month lists, moves the form, runs
    ''' activateV5 and then sets active_called so the Shown handler's call does nothing.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Dim i As Object 'Variant

        ' The count check stops the prompt and the twelve months from being added twice if the
        ' lists already have items. Index 0 is the prompt, so the selected index of a month equals
        ' its month number, e.g. index 3 is months(3).
        If Me.Monthlst1.Items.Count = 0 Then
            Me.Monthlst1.Items.Add("Click here to set start month")
            Me.monthLst2.Items.Add("Click here to set start month")
            For i = 1 To 12
                Me.Monthlst1.Items.Add(months(i))
                Me.monthLst2.Items.Add(months(i))
            Next i
        End If
        ' Both lists go back to the prompt entry each time this runs, so no start month is
        ' preselected.
        Me.Monthlst1.SelectedIndex = 0
        Me.monthLst2.SelectedIndex = 0

        'Called only once
        On Error GoTo ErrorHandler

        ' Shifts the form 300 pixels down. DoEvents then lets pending window messages be processed
        ' before activateV5 reads and sets the controls.
        Me.Top = Me.Top + 300
        System.Windows.Forms.Application.DoEvents()
        activateV5()
        active_called = True

        Exit Sub
' An error in the steps above jumps here and the Sub simply ends, leaving any later step undone.
ErrorHandler:

    End Sub
    ''' <summary>
    ''' Fills the Overview tab with help text for the module in yext. An unlisted yext, or a QUA
    ''' submodel outside 1 to 7, leaves the previous text in place. Where Eldavex is True for AGG
    ''' and MAT, the text is assigned again rather than appended, so it replaces the general text.
    ''' </summary>
    Public Sub createOverview()
        ' Each Case builds its text by repeated concatenation. vbCrLf & vbCrLf starts a new
        ' paragraph with a blank line between paragraphs.
        Select Case yext
            Case "AGG"
                Me.Overview.Text = "This module contains two models. "

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The first model can be used to analyze different plans for aggregate planning."

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The second model can be used to set up an aggregate planning problem as a transportation problem. The second output window contains the model itself. " & _
                    "It is possible to copy this table(right-click) in order to paste it into the transportation model."

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "This is a model where it may be useful to use the months as the row name option on the creation screen, rather than the default names of 'period 1', 'period 2', etc. Please note that the costs (regular time, overtime, subcontracting, holding) can not vary from period to period. "

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & _
                    "Note that if the capacity is the same in every period you can use EDIT, COPY DOWN COLUMN to copy an entry to every element below it or click on the copy down button."

                ' Only this AGG text starts with a plain assignment, which discards the four
                ' general paragraphs built just above.
                If Eldavex = True Then
                    Me.Overview.Text = "This model can be used to set up an aggregate or production or sales and operations planning problem as a transportation problem. The second output window contains the model itself. " & _
                        "It is possible to copy this table(right-click) in order to paste it into the transportation model."

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & _
                        "This is a model where it may be useful to use the months as the row name option on the creation screen, rather than the default names of 'period 1', 'period 2', etc. Please note that the costs (regular time, overtime, subcontracting, holding) can not vary from period to period. "

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & _
                        "Note that if the capacity is the same in every period you can use EDIT, COPY DOWN COLUMN to copy an entry to every element below it or click on the copy down button."
                End If
            Case "ASS"
                Me.Overview.Text = "This module is used to solve (one-to-one) assignment problems. " & _
                    "If the size of one set that you are assigning does not match the size of the other set then use the second scrollbar to allow the two sizes to vary from one another."


                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "To preclude an assignment from being made, enter an 'x' in the cell. The software will replace the x with a relatively large value (9999)."
            Case "BAL"
                Me.Overview.Text = "This module contains several methods for assembly line balancing. The methods are chosen from the data screen. Regardless of the method selected a summary table of the number of stations required by each method will be presented."


                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & _
                    "To begin, enter the number of tasks (or work elements) to be performed. " & _
                    "Also, select the time unit for the task. (This can be changed on the data screen). " & _
                    "At the data screen you may either enter a cycle time or enter a production rate and have the software compute the cycle time."

            Case "BRE"
                Me.Overview.Text = "This module contains three models. "

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The breakeven analysis includes a fixed cost, variable costs and selling price (or revenue). It is used to determine the volume at which a loss will turn to a profit. That is, the volume at which there is neither a loss nor a profit."


                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The cost-volume model includes fixed costs and variable costs for up to 5 different options. It is used for problems such as machine selection."

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "In the cost-volume model the fixed and variable costs may be comprised of several different components."

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "If you have a problem with different options in which there are also revenues, simply add one to the number of options and let the revenue be the extra option."

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The last model is a multi-product breakeven analysis"
            Case "CAP"
                Me.Overview.Text = "This module is used to compute the net present value or internal rate of return for a sequence of cash flows."
            Case "DEC"
                ' The DEC text differs by Eldavex: four models with supply/demand tables when it
                ' is False, three models with preference tables when it is True.
                If Eldavex = False Then
                    Me.Overview.Text = "This module contains four models. "
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "One model is for decision tables and will compute expected (monetary) value, maximin, maximax, regret and expected value of perfect information."
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "For this model if you use ' = ' in the probability row, the program will set all of the probabilities to be equal."
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The second models is for graphical entry of the decision tree."
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The third model will create decision tables for supply/demand types of problems."
                Else
                    Me.Overview.Text = "This module contains three models. "
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "One model is for decision tables and will compute expected value, maximin, maximax, regret and expected value of perfect information."
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "For this model if you use ' = ' in the probability row, the program will set all of the probabilities to be equal."
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The second model is for decision trees. The model allows for graphical entry of the decision tree."
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The third model is for preference tables and will compute the total and average scores for different options judged on different criteria."
                End If
            Case "FOR"
                Me.Overview.Text = "This module contains four models. "
                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "One model is time series analysis. Time series analysis allows for the use of several different methods: Naive method, moving average, weighted moving average, exponential smoothing, exponential smoothing with trend, simple regression, additive and multiplicative decomposition. Error measures (Bias, MAD, MSE, standard error, MAPE) will be computed for all of these methods. For moving averages and exponential smoothing a table of errors versus parameter (n, alpha) will be included."
                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The second model is regression analysis. This allows for multiple regression as well as simple regression."
                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The third model, Regression Projector, is useful if you are given the coefficients of a regression line. After entering the known coefficients, it allows you to put in assorted values for the dependent variable(s) into a given regression model in order to create the forecast."
                Me.Overview.Text = Me.Overview.Text & " It makes one or more forecasts, given the regression equation coefficients, and given the values of the independent variables for one or more periods."
                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The last model allows you to enter both forecasts and data in order to perform an error analysis."
            Case "GAM"
                Me.Overview.Text = "This module is used to solve zero-sum games. The value of the game and the players' strategies will be computed."

            Case "GOA"
                Me.Overview.Text = "This module is used for Goal Programming."

            Case "INV"
                Me.Overview.Text = "The inventory module has several different types of inventory models."


                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The first several models are for one of the EOQ based models."

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "IMPORTANT: When you enter the holding cost, " & _
                    "if you want to enter a percentage of the unit price then enter a percent sign, %, after the number. " & _
                    "For example, the software will interpret .25 as 25 cents per unit NOT AS 25%. " & _
                    "The software will interpret 25% as 25 percent of the unit cost."


                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "Another model is for ABC analysis"

                ' The reorder-point paragraphs are appended to the INV text only when Eldavex is
                ' False.
                If Eldavex = False Then
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "Two additional models perform reorder point analysis."
                    Me.Overview.Text = Me.Overview.Text & " One model is used for reorder point analysis for either fixed or variable demand rates using a Normal distribution."
                    Me.Overview.Text = Me.Overview.Text & " Another model is used for reorder point analysis for a discrete demand."
                End If
            Case "JOB"
                Me.Overview.Text = "This module can be used for 1 or 2 machine scheduling. The number of machines is set with the option buttons on the lower left on the creation screen. For 1 machine scheduling, a very useful summary table with results from all methods will be presented."

            Case "LEA"
                Me.Overview.Text = "This module can be used to identify the learning curve rate or to use the rate. "

            Case "LIN"
                Me.Overview.Text = "This module is for linear programming. It is not necessary to include the nonnegativity restrictions (e.g., x>= 0) when counting the number of constraints."

            Case "LOC"

                ' The four-submodel LOC description, which includes one-dimensional location, is
                ' used only when both Render and Eldavex are False. Either flag being True gives
                ' the three-submodel text.
                If Render = False And Eldavex = False Then
                    Me.Overview.Text = "This module has four submodels."

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The first model is used for factor rating."

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The second model is used for one-dimensional location."

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The third model is used to determine the weighted or unweighted center of gravity."

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The last model is used to compare different sites by using cost-volume analysis."
                Else
                    Me.Overview.Text = "This module has three submodels."
                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The first model is used for factor rating."

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The second model is used to determine the weighted or unweighted center of gravity."

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The last model is used to compare different sites by using cost-volume analysis."
                End If

            Case "LOT"
                Me.Overview.Text = "This module is used for lot sizing. There are several heuristic methods available. Please note that the Wagner-Whitin method finds the optimal solution."

            Case "MAR"
                Me.Overview.Text = "This module is used for Markov chains."

            Case "MAT"
                Me.Overview.Text = "This module is used for Materials Requirements Planning. This is a module where the use of the 'Do not display zeros' tool on the format bar and in the format menu is very useful since MRP tables are much easier to read without the zeroes in the tables. "


                If Eldavex = True Then
                    Me.Overview.Text = "This module is used for Materials Requirements Planning for either single items or multiple leveled items. "

                    Me.Overview.Text = Me.Overview.Text & " To use the single item model you need to enter the Gross requirements in Item A and all other information (lead time, scheduled receipts, etc) in item B."

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "The 'Do not display zeros' tool has been turned on since MRP tables are much easier to read without the zeroes in the tables. "

                    Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "For some problems you are supposed to make adjustments to the Gross Requirements for some items that are not part of the MPS. You can 'trick' POM for Windows into making the adjustments by using negative scheduled receipts. For example, if you need to add 10 units to the Gross Requirements instead you can place a -10 (minus 10) into the scheduled receipts for that period."
                End If
            Case "MIX"
                Me.Overview.Text = "This module is used for integer or mixed integer programming. The variable type is set at the bottom row of the data screen. If all of the variables are the same type click on the cell in the lower left corner of the table to set all variables at once. This model can be used to solve linear programs by setting all of the variables to real. However, if you do this you will NOT get the ranging table that you would in the linear programming model as ranging is not performed for linear models with integer variables."

            Case "NET"
                Me.Overview.Text = "This module may be used for minimium spanning trees, shortest path or maximal flow models."

            Case "LAY"
                Me.Overview.Text = "This module is used for placing departments in rooms. You may use the far right column on the data screen to fix the room into which a department is placed rather than allowing the solution method to move the department."
                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "Two solution methods are available. Explicit enumeration wwill find the best solution but for large problems may take too much time. (Use the CANCEL button on the toolbar to stop computations)."
                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "Pairwise comparison is a heuristic that is NOT guaranteed to find the best solution but is very fast."

            Case "PRD"
                Me.Overview.Text = "This module is used to assess productivity and productivity changes from period to period. It may be used for one or more factors. If you enter a dollar value for multiple factors then an overall measure will be computed."

            Case "PRO"
                Me.Overview.Text = "This module is used for PERT or CPM. It allows for models where the predecessors are given in a list form or for models where the predecessors are given by the numbering of the nodes."
            Case "QUA" 'This module contains several types of models.
                ' QUA is the one module whose text depends on submodel, with one paragraph per
                ' value from 1 to 7.
                Select Case submodel
                    Case 1 'First several models are for acceptance sampling
                        Me.Overview.Text = "This model is for acceptance sampling. " & _
                            "The inputs are the AQL, LTPD, alpha and beta. The outputs are the sample size and critical value"

                    Case 2 'First several models are for variable sampling models
                        Me.Overview.Text = "This model is for variables sampling. The inputs are the AQL, LTPD, alpha and beta. The outputs are the sample size and critical value"
                    Case 3
                        Me.Overview.Text = "This model will draw Operating Characteristic (OC) curves " & _
                            "and Average Outgoing Quality (AOQ) curves. The inputs are the AQL, LTPD and the sampliong plan - n, c. The outputs are the sample size and critical value"
                    Case 4
                        Me.Overview.Text = "This model will create p-charts. Some problems use sample data, in which case " & _
                            "you should enter the number of samples as given in the data. " & _
                            "Other problems ask to design the p-chart. " & _
                            "For these problems enter 1 as the number of samples."
                    Case 5
                        Me.Overview.Text = "This model will create x bar charts and range charts when appropriate. Some problems use sample data, in which case " & _
                            "you should enter the number of samples as given in the data. " & _
                            "Other problems ask to design the p-chart. " & _
                            "For these problems enter 1 as the number of samples."""
                    Case 6
                        Me.Overview.Text = "This model will create c-charts. Some problems use sample data, in which case " & _
                            "you should enter the number of samples as given in the data. " & _
                            "Other problems ask to design the p-chart. " & _
                            "For these problems enter 1 as the number of samples."
                    Case 7
                        Me.Overview.Text = "This model is for process capability."
                End Select

            Case "REL"
                Me.Overview.Text = "This module is used for reliability. Submodels are available for computing parallel or serial situations where all of the components have the same individual reliabilities. "
                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "For computing the expected number of breakdowns use the Statistics Module instead of this Reliability module."

            Case "SIM"
                Me.Overview.Text = "This module is used for generating random numbers."

            Case "STA"
                Me.Overview.Text = "This module is used for statistics. You may enter a list of numbers, a frequency table or a probability distribution."

            Case "TRA"
                Me.Overview.Text = "This module is used for the transportation problem. It does not matter whether the supplies are in the rows and the demands are in the columns or vice-versa."

                Me.Overview.Text = Me.Overview.Text & vbCrLf & vbCrLf & "To preclude a shipment from being made between an origin and a destination, enter an 'x' in the cell. The software will replace the x with a relatively large shipping cost($9999 per unit)."

            Case "WAI"
                ' Book 2 adds the finite-population exception to the WAI text.
                If booknumber <> 2 Then
                    Me.Overview.Text = "This module is used for waiting lines. Be sure to enter the arrival RATE and service RATE rather than the inter-arrival and service TIMES."
                Else
                    Me.Overview.Text = "This module is used for waiting lines. Be sure to enter the arrival RATE and service RATE rather than the inter-arrival and service TIMES unless you are using the finite population model."
                End If

            Case "WOR"
                Me.Overview.Text = "This module is used for three work measurement models"

        End Select

        ' Putting the caret at position 0 makes the Overview box show the start of the text rather
        ' than the end after all the appends.
        Me.Overview.SelectionStart = 0
    End Sub
    ''' <summary>
    ''' Shared handler for the three Frame1 option buttons. The Tag number becomes create_option,
    ''' and some modules then adjust the count controls to match. For QUA 5 and WOR 2, option 2
    ''' shows the column (sample size) control and the other options hide it. This reverses the
    ''' hiding that activateV5 does when option 1 is checked.
    ''' </summary>
    Private Sub option11_CheckedChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles option11.CheckedChanged, _
        option12.CheckedChanged, option13.CheckedChanged

        Dim index As Integer

        index = sender.tag
        create_option = index

        ' Raises the lowest column count for the FOR regression case to 3. With the check in
        ' finished_OK, that means at least 5 rows are needed.
        If yext = "FOR" And submodel = 2 Then
            hScrolls2.Minimum = 3
        End If

        If yext = "QUA" And submodel = 5 Then
            If index = 2 Then
                picture2.Visible = True
                picture3.Visible = True
                picture3.Enabled = True
                crLabels2.Text = "Sample size"
                ' A sample size below 2 is not allowed when option 2 is chosen for QUA 5.
                hScrolls2.Minimum = 2
            ElseIf index = 3 Then
                picture2.Visible = True
                picture3.Visible = False
            Else
                picture2.Visible = True
                picture3.Visible = False
            End If
        End If

        If yext = "WOR" And submodel = 2 Then
            If index = 2 Then
                picture3.Visible = True
                picture3.Enabled = True
                crLabels2.Text = "Sample size"
            Else
                picture3.Visible = False
            End If
        End If
        ' For STA submodel 0 or 1, the chosen data type renames the rows. Option 1 gives Item,
        ' option 2 gives Class, and option 3 or anything else gives Outcome. gr is set as well,
        ' because activateV5 prefers gr over genRowName when it builds the sample row names.
        If yext = "STA" And submodel <= 1 Then
            Select Case index
                Case 1
                    crLabels1.Text = "Number of items"
                Case 2
                    crLabels1.Text = "Number of frequency classes"
                Case 3
                    crLabels1.Text = "Number of possible values"
            End Select


            If index = 1 Then
                genRowName = "Item"
            ElseIf index = 2 Then
                genRowName = "Class"
            Else
                genRowName = "Outcome"
            End If

            gr = genRowName

        End If

    End Sub

    ''' <summary>
    ''' Row counterpart of cName_CheckedChanged. Tag becomes rNameOption, option 4 enables Monthlst1
    ''' and option 5 shows text11. Index is an Object, so the comparisons with 4 and 5 are
    ''' late-bound.
    ''' </summary>
    Private Sub rName0_CheckedChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles rName0.CheckedChanged, _
        rName1.CheckedChanged, rName2.CheckedChanged, rName3.CheckedChanged, _
        rName4.CheckedChanged, rName5.CheckedChanged

        Dim Index As Object 'Variant

        Index = sender.tag
        rNameOption = Index

        If Index <> 4 Then
            Monthlst1.Enabled = False
        Else
            Monthlst1.Enabled = True
            Monthlst1.Select()
        End If

        If Index <> 5 Then
            text11.Visible = False
        Else
            text11.Visible = True
            text11.Select()
        End If

    End Sub

    Private Sub rName_GotFocus(ByVal Index As Integer)

        set_instruction("Use the option buttons to select one of the available options for automatically creating row names.", -2)

    End Sub

    Private Sub Text3_GotFocus()

        set_instruction("Enter a title or move to the other options using the mouse or TAB key.", -2)

    End Sub

    ''' <summary>
    ''' Rejects the double-quote character (code 34) with a message. Any other key marks the title
    ''' as changed, even if it does not alter the text.
    ''' </summary>
    Private Sub Text3_KeyPress(ByVal KeyAscii As Integer)

        If KeyAscii = Asc(Chr(34)) Then 'Don't start title with a " mark.
            MsgBox("You may not use double quotes for any names. - Try a single quote")
            KeyAscii = 0
        Else
            titleHasBeenChanged = True
        End If

    End Sub

    ''' <summary>
    ''' Configures the whole form for the current module and submodel unless active_called is set.
    ''' In creation mode (call_create True) it sets up the caption, option frame, count ranges and
    ''' name tabs. Otherwise it sets up a title-only edit. The title box, instruction text and
    ''' selected tab are set in both modes.
    ''' </summary>
    Public Sub activateV5() 'Occurs when the window receives the focus
        Dim siz As Integer 'Occurs whenever the window becomes the foreground window. Called even after being hidden
        Dim ty2 As String
        Dim s(2) As String
        Dim st As String
        Dim tog As Boolean
        'This is called whenever the problem is activated.
        'In earlier versions, this was called whenever a module is selected

        On Error GoTo ErrorHandler : On Error GoTo 0

        ' The call from Form_Load sets active_called afterwards, so this line makes the call from
        ' Create_Shown a no-op.
        If active_called = True Then Exit Sub

        ' Saved before the status bar is overwritten a few lines below, so Form_Deactivate can
        ' restore it.
        temp_caption = results.StatusBarLabel2.Text
        SStab1.TabIndex = 0

        If call_create Then 'Create new problem data screen
            createOverview()
            tog = True
            'Save min max variable
            minmaxtemp = minmaxtog
            minmaxtog = -1
            results.StatusBarLabel2.Text = "Problem creation screen"
            Me.Text = "Create data set for " & modname
            ' siz starts as submodel and is remapped to the index of the matching entry in
            ' submenu, whose text is appended to the caption. No suffix is added when submodel is
            ' 0.
            If submodel > 0 Then
                siz = submodel
                If booknumber <> 5 Then
                    ' When Render is True, some submodels have no menu entry, so the higher
                    ' numbers shift down. For example, LOC submodel 4 gives siz 3, INV submodel 7
                    ' gives siz 5, and WAI submodel 5 gives siz 3. Submodels 1 and 2 of these
                    ' modules keep siz equal to submodel.
                    If Render = True Then 'Modify submodel count due to removal
                        Select Case yext
                            Case "LOC"
                                ' GoTo skips only this Render mapping; the Eldavex mapping below
                                ' still runs.
                                If submodel = 1 Or submodel = 2 Then GoTo Skip_booknumber
                                If submodel >= 3 Then siz = siz - 1
                            Case "WAI"
                                If submodel = 1 Or submodel = 2 Then GoTo Skip_booknumber
                                If submodel = 5 Then
                                    siz = 3
                                ElseIf submodel = 8 Then
                                    ' WAI submodel 8 also rewrites submodel itself to 9. Every
                                    ' later test of submodel in this form, and in shared code,
                                    ' sees 9.
                                    submodel = 9
                                    siz = 4
                                ElseIf submodel = 9 Then
                                    siz = 4
                                End If
                            Case "INV"
                                If submodel = 1 Or submodel = 2 Then GoTo Skip_booknumber
                                If submodel = 5 Then
                                    siz = 3
                                ElseIf submodel = 6 Then
                                    siz = 4
                                ElseIf submodel = 7 Then
                                    siz = 5
                                ElseIf submodel = 8 Then
                                    siz = 6
                                ElseIf submodel = 9 Then
                                    siz = 7
                                ElseIf submodel = 10 Then
                                    siz = 8
                                ElseIf submodel = 11 Then
                                    siz = 9
                                End If
                            Case "QUA"
                        End Select

                    End If
Skip_booknumber:

                    ' The Eldavex remapping works on siz as the Render step left it. If both flags
                    ' are True, LOC submodel 4 goes from 4 to 3 in the Render step and then to 2
                    ' here.
                    If Eldavex = True Then
                        Select Case yext
                            Case "WAI"
                                Select Case submodel
                                    Case 6, 7, 8
                                        'Where there are two b models for both models
                                        'Do nothing
                                End Select
                            Case "LOC"
                                ' LOC submodels 3 to 5 shift down by one. This lets the
                                ' center-of-gravity and cost-volume models share menu entries, per
                                ' the note below.
                                If submodel = 1 Or submodel = 2 Then GoTo Skip_booknumber_Eldavex
                                If submodel >= 3 Then siz = siz - 1

                                'For submodel 3 to 5 this will go from
                                '5 to 4, 3 and  This will allow the
                                'same table to be used for both the
                                'crude center of gravity model and the
                                'cost volume model
                            Case "INV"
                                ' INV 5 maps to 3 and INV 6 maps to 4. Other values keep whatever
                                ' siz already holds.
                                If submodel = 1 Or submodel = 2 Then GoTo Skip_booknumber_Eldavex
                                If submodel = 5 Then
                                    siz = 3
                                ElseIf submodel = 6 Then
                                    siz = 4
                                Else
                                    If submodel > 6 Then

                                    End If
                                End If

                                'For submodel 2 to 6 the inventory models
                                ' will go from 6-2= 5-1

                            Case "DEC" 'in Eldavex there are only 3 models
                                ' DEC 3 maps to 2 and DEC 5 maps to 3. DEC 1, 2 and 4 keep their
                                ' own number.
                                If submodel = 3 Then
                                    siz = 2
                                ElseIf submodel = 2 Or submodel = 4 Then
                                    GoTo Skip_booknumber_Eldavex
                                ElseIf submodel = 5 Then 'If this is a preference score module
                                    siz = 3
                                End If

                                'For submodel 1 to 5 this should go to 3 models

                            Case "QUA" 'Go from 7 to 6
                                ' QUA 2 keeps 2 and QUA 3 maps to 2. Other values drop by 3, so
                                ' QUA 5 gives 2 and QUA 7 gives 4.
                                If submodel = 2 Then
                                    GoTo Skip_booknumber_Eldavex
                                ElseIf submodel = 3 Then
                                    siz = submodel - 1
                                Else
                                    siz = submodel - 3
                                End If

                            ' AGG 1 keeps 1 and every other AGG submodel uses entry 1.
                            Case "AGG" 'Go from 2 to 1
                                If submodel = 1 Then
                                    GoTo Skip_booknumber_Eldavex
                                Else
                                    siz = 1
                                End If
                        End Select
                    End If
Skip_booknumber_Eldavex:

                    ' For QUA in book 2 this replaces any earlier mapping with a rotation.
                    ' Submodels 4 to 7 become entries 1 to 4, and submodels 1 to 3 become entries
                    ' 5 to 7.
                    If yext = "QUA" And booknumber = 2 Then
                        Select Case submodel
                            Case 4
                                siz = 1
                            Case 5
                                siz = 2
                            Case 6
                                siz = 3
                            Case 7
                                siz = 4
                            Case 1
                                siz = 5
                            Case 2
                                siz = 6
                            Case 3
                                siz = 7
                        End Select
                    End If
                    ' The suffix is added only when siz is within the bounds of submenu. A larger
                    ' siz leaves the caption as "Create data set for " plus modname.
                    If siz <= UBound(submenu) Then _
                        Me.Text = Me.Text & "/" & submenu(siz)
                Else
                    ' In book 5, only QUA gets a suffix. QUA 3 uses entry 2, QUA 4 and above use
                    ' submodel minus 3 (e.g. 6 gives entry 3), and QUA 1 and 2 use their own
                    ' number.
                    If yext = "QUA" Then
                        Select Case submodel
                            Case 3
                                Me.Text = Me.Text & "/" & submenu(2)
                            Case Is >= 4
                                Me.Text = Me.Text & "/" & submenu(submodel - 3)
                            Case Else
                                Me.Text = Me.Text & "/" & submenu(submodel)
                        End Select
                    End If
                End If

            End If
        Else
            ' Title-change mode: the count controls and tabs are disabled further down by tog.
            tog = False 'Title change screen
            'Row and Column headers already exist
            results.StatusBarLabel2.Text = "Title change screen"
            Me.Text = "Change problem title"
        End If
        ' tog makes the count controls and name tabs usable only in creation mode. Frame1 is
        ' enabled here but may be disabled again below for modules outside the option list, or in
        ' title-change mode.
        crLabels1.Enabled = tog
        crLabels2.Enabled = tog
        hScrolls1.Enabled = tog
        hScrolls2.Enabled = tog
        SStab1.Enabled = tog
        Frame1.Enabled = True

        option11.Enabled = True
        option12.Enabled = True
        option13.Enabled = True
        ' Captured before the instruction text is extended at the end of this method, so a cancel
        ' restores the text as it was before these hints were added.
        oldmes = results.rInstructionv5.Text
        ' option13 starts hidden and is shown again only for BAL, STA submodel 0 or 1, and QUA
        ' submodel 5.
        Me.option13.Visible = False

        setRowColNames()

        ' Builds the key used to pick the option frame. Str gives a leading space for positive
        ' numbers, which Trim$ removes, so INV with submodel 9 gives "INV9". WAI and PRO are
        ' forced to key 0, so all their submodels share one entry.
        ty2 = yext & Trim$(Str(submodel))
        If yext = "WAI" Then ty2 = "WAI0"
        If yext = "PRO" Then ty2 = "PRO0"

        ' Checks a default row-name option, which also runs rName0_CheckedChanged and so sets
        ' rNameOption. PRO, BAL and book-2 JOB default to the third button; every other module
        ' defaults to the first.
        Select Case yext
            Case "PRO", "BAL"
                Me.rName2.Checked = True
            Case "JOB"
                If booknumber = 2 Then
                    Me.rName2.Checked = True
                End If
            Case Else
                Me.rName0.Checked = True
        End Select

        ' Only the listed keys show the option frame; any other key hides and disables it. In the
        ' listed cases option12 is checked first, then option11 for DEC, LAY, LIN, INT, MIX, WAI,
        ' QUA, NET and AGG.
        Select Case ty2
            Case "STA2", "STA1", "JOB0", "WOR2", "INV1", _
                "INV9", "INV10", "INV11", _
                "LIN0", "TRA0", "ASS0", "DEC1", "DEC2", "DEC3", _
                "INT0", "MIX0", _
                 "WAI0", "QUA5", _
                "LAY0", "NET2", "BAL0", "AGG0", "AGG1", "AGG2", "PRO0"
                Me.Frame1.Text() = "Objective"
                Me.Frame1.Visible = True
                Me.Frame1.Enabled = True

                Me.option12.Checked = True
                If yext = "DEC" Or yext = "LAY" Or _
                    yext = "LIN" Or yext = "INT" Or yext = "MIX" Or _
                    yext = "WAI" Or yext = "QUA" Or yext = "NET" Or yext = "AGG" _
                Then
                    Me.option11.Checked = True
                End If

                ' The nested Ifs pick the option labels by the first match, in this order: DEC,
                ' JOB, INV1, INV9, INV10/11, WAI, QUA5, WOR, LAY, NET, BAL, AGG, PRO, STA. LIN0,
                ' TRA0, ASS0, INT0 and MIX0 fall through to Maximize/Minimize.
                If yext = "DEC" Then
                    Me.option11.Text = decoption(1)
                    Me.option12.Text = decoption(2)
                Else
                    If yext = "JOB" Then
                        Me.Frame1.Text() = "Number of machines"
                        If booknumber = 5 Then Me.Frame1.Text() = "Number of workstations"
                        Me.option11.Text = joboption(1)
                        Me.option12.Text = joboption(2)
                        Me.option11.Checked = True

                    Else
                        If yext = "INV" And submodel = 1 Then
                            Me.Frame1.Text() = "Reorder point"
                            Me.option11.Text = invoption(1)
                            Me.option12.Text = invoption(2)
                            Me.option11.Checked = True
                        Else
                            If yext = "INV" And submodel = 9 Then
                                Me.Frame1.Text() = "Kanban size"
                                Me.option11.Text = invKoption(1)
                                Me.option12.Text = invKoption(2)
                                Me.option11.Checked = True
                            Else
                                If yext = "INV" And submodel >= 10 Then
                                    Me.Frame1.Text() = "Given data"
                                    Me.option11.Text = invOnePdoption(1)
                                    Me.option12.Text = invOnePdoption(2)
                                    Me.option11.Checked = True
                                Else
                                    If yext = "WAI" Then
                                        Me.Frame1.Text() = "Cost analysis"
                                        Me.option11.Text = waioption(1)
                                        Me.option12.Text = waioption(2)
                                    Else
                                        If ty2 = "QUA5" Then
                                            Me.Frame1.Text() = "Data format"
                                            Me.option11.Text = qua5option(1)
                                            Me.option12.Text = qua5option(2)
                                            Me.option13.Text = qua5option(3)
                                        Else
                                            ' WOR keeps the "Objective" caption set above and only
                                            ' relabels the two options.
                                            If yext = "WOR" Then

                                                Me.option11.Text = "Mean, standard deviation"
                                                Me.option12.Text = qua5option(2)
                                                Me.option11.Checked = True
                                                Me.picture2.Visible = False
                                            Else
                                                If yext = "LAY" Then
                                                    Me.Frame1.Text() = "Distances"
                                                    Me.option11.Text = opeoption(1)
                                                    Me.option12.Text = opeoption(2)
                                                Else
                                                    If yext = "NET" Then
                                                        Me.Frame1.Text() = "Network type"
                                                        Me.option11.Text = netOption(1)
                                                        Me.option12.Text = netOption(2)
                                                    Else
                                                        If yext = "BAL" Then
                                                            Me.Frame1.Text() = "Time unit " & _
                                                                "for tasks"
                                                            Me.option11.Text = baloption(1)
                                                            Me.option12.Text = baloption(2)
                                                            Me.option13.Text = baloption(3)
                                                            Me.option13.Visible = True
                                                            Me.option11.Checked = True

                                                        Else
                                                            If yext = "AGG" Then
                                                                ' AGG submodel 1 takes its labels from shortOption.
                                                                ' Other AGG submodels use the fixed pair Not
                                                                ' allowed/Backordered.
                                                                If submodel = 1 Then
                                                                    Me.Frame1.Text() = "Shortages"
                                                                    Me.option11.Text = shortOption(1)
                                                                    Me.option12.Text = shortOption(2)
                                                                Else
                                                                    Me.Frame1.Text() = "Shortages"
                                                                    Me.option11.Text = "Not allowed"
                                                                    Me.option12.Text = "Backordered"
                                                                End If
                                                            Else
                                                                'This is the PERT/CPM module
                                                                If yext = "PRO" Then
                                                                    Me.Frame1.Text() = "Table Structure"
                                                                    Me.option11.Text = projectoption(1)
                                                                    Me.option12.Text = projectoption(2)
                                                                    Me.option11.Checked = True
                                                                Else
                                                                    'This module is for statistics
                                                                    If yext = "STA" Then
                                                                        ' STA 0 and 1 get three data-type options, which
                                                                        ' option11_CheckedChanged uses to rename the rows.
                                                                        ' STA 2 gets two labels from staOptionNorm. Other
                                                                        ' STA submodels keep the labels set before this
                                                                        ' block.
                                                                        Select Case submodel
                                                                            Case 0, 1
                                                                                Me.Frame1.Text() = "Data type"
                                                                                Me.option11.Text = staOption(1)
                                                                                Me.option12.Text = staOption(2)
                                                                                Me.option13.Text = staOption(3)
                                                                                Me.option11.Checked = True
                                                                                Me.option13.Visible = True
                                                                            Case 2
                                                                                Me.Frame1.Text() = "Compute"
                                                                                Me.option11.Text = staOptionNorm(1)
                                                                                Me.option12.Text = staOptionNorm(2)
                                                                                Me.option11.Checked = True
                                                                        End Select

                                                                    Else
                                                                        Me.option11.Text = "Maximize"
                                                                        Me.option12.Text = "Minimize"
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Case Else
                Me.Frame1.Visible = False
                Me.Frame1.Enabled = False
        End Select

        ' The final option labels are copied into minmax, including the Maximize/Minimize default,
        ' whether or not the frame is visible.
        minmax(1) = CStr(Me.option11.Text)
        minmax(2) = CStr(Me.option12.Text)

        ' The row-name tab is usable only when genRowName is non-empty. Otherwise the row count
        ' control is hidden.
        SStab1.TabPages(0).Enabled = False
        If genRowName <> "" Then 'If modules allow for non default row names then enable the option
            SStab1.TabPages(0).Enabled = True
            picture2.Visible = True
            picture2.Enabled = True
            crLabels1.Text = "Number of " & genRowName & "s"
            'This is an attempt to create non-default row names for some models for BK5
            If yext = "DEC" And booknumber = 5 And submodel = 5 Then
                crLabels1.Text = "Number of Criteria"
            End If


            ' Default row-count range is 2 to 90, narrowed or widened per module below.
            hScrolls1.Minimum = 2
            hScrolls1.Maximum = 90
            st = genRowName & " "
            ' gr, when set, overrides genRowName as the prefix of the sample names. For example,
            ' "Item" gives "Item 1, Item 2, Item 3,...".
            If gr <> "" Then
                st = gr & " "
            End If
            rName0.Text = st & "1, " & st & "2, " & st & "3,..."
            'The Following have values of 1 or greater
            Select Case yext
                ' FOR submodel 1 allows 1 to 900 rows, submodel 2 up to 900 rows, and submodel 3 a
                ' single row. Create_Activated raises the submodel 2 minimum to 3.
                Case "FOR"
                    If submodel = 1 Then
                        hScrolls1.Maximum = 900
                        hScrolls1.Minimum = 1
                    End If
                    If submodel = 2 Then hScrolls1.Maximum = 900
                    If submodel = 3 Then hScrolls1.Minimum = 1
                Case "PRD"
                    hScrolls1.Minimum = 1
                Case "REL"
                    hScrolls1.Minimum = 1
                Case "WOR"
                    hScrolls1.Minimum = 1
                Case "LAY"
                    hScrolls1.Maximum = 10
                Case "LOT"
                    hScrolls1.Minimum = 5
                Case "AGG"
                    hScrolls1.Minimum = 3
                Case "NET"
                    hScrolls1.Maximum = 100

                Case "INT", "MIX"
                    hScrolls1.Maximum = 30
                    hScrolls1.Minimum = 1

                Case "GOA"
                    hScrolls1.Maximum = 35

                    'Note: For goal programming the limits are set in Modules menu.frm

                Case "MAR"
                    hScrolls1.Maximum = 20

                Case "GAM"
                    hScrolls1.Maximum = 50

                Case "QUA"
                    hScrolls1.Minimum = 1
                Case "WOR"
                    hScrolls1.Minimum = 1
                Case "CAP"
                    hScrolls1.Minimum = 1
                Case "NET"
                    hScrolls1.Maximum = 100
                Case "MAT"
                    ' The MAT limit of 1 to 3 rows applies only when Eldavex is True.
                    If Eldavex = True Then
                        hScrolls1.Maximum = 3
                        hScrolls1.Minimum = 1
                    End If

            End Select
            ' The row count starts at its minimum, except INT and MIX start at 2, AGG at 4 and FOR
            ' submodel 1 at 2. For example, LOT starts at 5 and AGG at 4 even though its minimum
            ' is 3.
            hScrolls1.Value = hScrolls1.Minimum
            If yext = "INT" Or yext = "MIX" Then hScrolls1.Value = 2
            If yext = "AGG" Then hScrolls1.Value = 4
            If yext = "FOR" And submodel = 1 Then hScrolls1.Value = 2

        Else
            'This will automatically disable the spinbox at the top left of the data screen
            picture2.Visible = False
            picture2.Enabled = False
            ' Only the tab order index changes here. The page actually shown is chosen at the end
            ' of this method.
            SStab1.TabIndex = 2

        End If


        SStab1.TabPages(1).Enabled = False
        ' The column tab is usable when genColName is non-empty or yext2 is QUA5 or WOR2. Its
        ' sample names use gc in preference to genColName, in the same way as for rows.
        If genColName <> "" Or yext2 = "QUA5" Or yext2 = "WOR2" Then 'If modules allow for non default column names then enable the option
            SStab1.TabPages(1).Enabled = True
            picture3.Visible = True
            picture3.Enabled = True
            crLabels2.Text = "Number of " & genColName & "s"

            st = genColName & " "

            If gc <> "" Then
                st = gc & " "
            End If
            cName0.Text = st & "1, " & st & "2, " & st & "3,..."
            If yext = "REL" Then
                crLabels2.Text = "Max # of parallel components"
            ElseIf yext = "MAT" Then
                crLabels2.Text = "Number of last period"
            End If

            ' Default column-count range is 2 to 90; the cases below adjust it per module.
            hScrolls2.Minimum = 2
            hScrolls2.Maximum = 90
            Select Case yext
                Case "DEC"
                    ' DEC allows at most 10 columns. The submodel 5 preference model may have a
                    ' single column.
                    If submodel = 5 Then hScrolls2.Minimum = 1 'This is for preference models
                    hScrolls2.Maximum = 10
                Case "PRD"
                    hScrolls2.Minimum = 1
                Case "WOR"
                    If submodel = 1 Then
                        hScrolls2.Minimum = 1
                    Else
                        ' WOR models other than 1 hide the sample-size control while option 1
                        ' (mean and standard deviation) is checked. Choosing option 2 shows it
                        ' again through option11_CheckedChanged.
                        If option11.Checked = True Then
                            picture3.Visible = False
                            picture3.Enabled = False 'Allow Enabled to disable scrollbar
                        End If
                        hScrolls2.Minimum = 2
                    End If
                Case "REL"
                    'Screens this for parallel models earlier
                    hScrolls2.Minimum = 1
                Case "BRE"
                    hScrolls2.Maximum = 5
                Case "FOR"
                    hScrolls2.Maximum = 24
                    hScrolls2.Minimum = 1
                Case "MAT"
                    hScrolls2.Maximum = 48
                    If Eldavex = True Then
                        hScrolls2.Maximum = 20
                    End If

                Case "LAY"
                    hScrolls2.Maximum = 10
                Case "JOB"
                    hScrolls2.Minimum = 1
                    hScrolls2.Maximum = 2

                Case "SIM"
                    hScrolls2.Maximum = 10000

                ' QUA allows up to 30000 for most submodels. Submodel 5 allows 1 to 25 and shows
                ' the third data format. As with WOR, the sample-size control is hidden while
                ' option 1 is checked.
                Case "QUA"
                    crLabels2.Text = "Sample size"
                    If submodel <> 5 Then
                        hScrolls2.Maximum = 30000
                    Else
                        hScrolls2.Minimum = 1
                        hScrolls2.Maximum = 25
                        option13.Visible = True
                    End If
                    If option11.Checked = True Then
                        picture3.Visible = False
                        picture3.Enabled = False 'Allow Enabled to disable scrollbar
                    End If

                Case "INT", "MIX"
                    hScrolls2.Maximum = 30
                    'Note: For goal programming the limits are set in Modules menu.frm

                Case "GOA"
                    hScrolls2.Maximum = 35

                Case "MAR"
                    hScrolls2.Maximum = 20

                Case "GAM"
                    hScrolls2.Maximum = 50
            End Select
            ' The column count starts at its minimum, except MAT starts at 6, which is inside both
            ' its 2 to 48 and 2 to 20 ranges.
            hScrolls2.Value = hScrolls2.Minimum
            If yext = "MAT" Then hScrolls2.Value = 6

        Else
            picture3.Visible = False
            picture3.Enabled = False

        End If
        'These are modules where for the first screen only the supply
        'rows are changed from period to period but the demands are
        'arbitrarily set in the columns
        If yext = "LAY" Then
            picture3.Enabled = False
            hScrolls2.Enabled = False
        ElseIf yext = "REL" Then
            SStab1.TabPages(1).Enabled = False
            SStab1.TabPages(0).Enabled = False
            SStab1.TabIndex = 2
            If submodel = 2 Then
                picture2.Visible = False
                crLabels2.Text = "Number of PARALLEL components"
            ElseIf submodel = 3 Then
                picture3.Visible = False
                crLabels1.Text = "Number of SERIAL components"
            End If
        End If
        'Only called from the Create menu choice
        If call_create = False Then
            picture2.Enabled = False
            picture3.Enabled = False
            Frame1.Enabled = False

            option11.Enabled = False
            option12.Enabled = False
            option13.Enabled = False
            Me.Text = "Editing the title"
            tog = False
            rName0.Enabled = tog
            rName1.Enabled = tog
            rName2.Enabled = tog
            rName3.Enabled = tog
            rName4.Enabled = tog
            rName5.Enabled = tog

            Text3.text = yptitle
        Else
            tog = True
            rName0.Enabled = tog
            rName1.Enabled = tog
            rName2.Enabled = tog
            rName3.Enabled = tog
            rName4.Enabled = tog
            rName5.Enabled = tog
            Text3.text = defTitle
        End If
        ' Selecting the whole title means the first keystroke replaces it.
        Text3.SelectionStart = 0
        Text3.SelectionLength = Len(Text3.text)
        ' Extends the instruction line with a hint about the visible count controls. With
        ' genRowName "Task" and no column control, the line ends "...change the number of Tasks ."
        ' The column text is added only when picture3 is visible.
        If picture2.Visible = True Then set_instruction(results.rInstructionv5.Text & "The scroll bars can be used to change the number of " & genRowName & "s ", -1)
        If picture3.Visible = True Then
            set_instruction(results.rInstructionv5.Text & " or " & genColName & "s.", -1)
        Else
            set_instruction(results.rInstructionv5.Text & ".", -1)
        End If
        'This is for book five
        If yext = "MAT" And Eldavex = True Then
            SStab1.TabPages(0).Enabled = False
            SStab1.TabPages(1).Enabled = False
            SStab1.TabIndex = 2
        End If

        ' Published for other code. picture3_VisibleChanged later refreshes it from Visible rather
        ' than Enabled.
        Createframerownames2Enabled = picture3.Enabled

        ' If the row tab is disabled, the column tab is selected, or the third tab if both are
        ' disabled. When the row tab is enabled, the current selection is left as it is.
        If Not SStab1.TabPages(0).Enabled Then
            If Not SStab1.TabPages(1).Enabled Then
                SStab1.SelectedTab = SStab1.TabPages(2)
            Else
                SStab1.SelectedTab = SStab1.TabPages(1)

            End If
        End If

        Exit Sub
ErrorHandler:
        ty2 = errors(0, "")

    End Sub
    ''' <summary>
    ''' Runs on every activation. It recentres over results in the same way as Form_Activate, then
    ''' sizes the form: full height for creation, or a 90-pixel strip holding only the title row in
    ''' title-change mode.
    ''' </summary>
    Private Sub Create_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim tmp As Integer = results.Width - Width
        Left = results.Left + tmp / 2
        tmp = results.Height - Height
        Top = results.Top + tmp / 2
        ' Raises the FOR regression row minimum to 3 each time, on top of the range activateV5
        ' set.
        If yext = "FOR" And submodel = 2 Then hScrolls1.Minimum = 3
        If call_create Then
            ' MinimumSize is set before Height so that, when shrinking to 90, the old 358 minimum
            ' does not clamp the new height.
            Me.MinimumSize = New System.Drawing.Size(702, 358)
            Me.Height = 358
        Else
            Me.MinimumSize = New System.Drawing.Size(702, 90)
            Me.Height = 90
            ' Remembers the title as activated, so btnCancelTitle_Click can restore it.
            tempTitle = Text3.text
            Text3.Focus()
            Text3.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Label1 is shared by both count controls. It is hidden on each change and shown with the
    ''' limit when the typed text is out of range. Val reads the leading number, so "95" with a
    ''' maximum of 90 shows the maximum message, and non-numeric text reads as 0 and shows the
    ''' minimum message. Str puts a leading space before the limit.
    ''' </summary>
    Private Sub hscrolls1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hScrolls1.TextChanged
        Label1.Visible = False 'If the limits are exceeded then an error message will be printed
        If Val(sender.text) > hScrolls1.Maximum Then
            Label1.Visible = True
            Label1.Text = "The maximum allowed is " & Str(hScrolls1.Maximum) & "."
        ElseIf Val(sender.text) < hScrolls1.Minimum Then
            Label1.Visible = True
            Label1.Text = "The minimum allowed is " & Str(hScrolls1.Minimum) & "."
        End If

    End Sub

    ''' <summary>
    ''' Same check for the column count. Because Label1 is shared, a change here also hides a
    ''' message left by the row control.
    ''' </summary>
    Private Sub hscrolls2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hScrolls2.TextChanged
        Label1.Visible = False 'If the limits are exceeded then an error message will be printed
        If Val(sender.text) > hScrolls2.Maximum Then
            Label1.Visible = True
            Label1.Text = "The maximum allowed is " & Str(hScrolls2.Maximum) & "."
        ElseIf Val(sender.text) < hScrolls2.Minimum Then
            Label1.Visible = True
            Label1.Text = "The minimum allowed is " & Str(hScrolls2.Minimum) & "."
        End If
    End Sub

    ''' <summary>
    ''' After Form_Load, active_called is True, so this activateV5 call returns at once. Clearing
    ''' the flag afterwards lets the next call do the full setup.
    ''' </summary>
    Private Sub Create_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        activateV5()
        active_called = False
    End Sub

    ''' <summary>
    ''' For ASS and LAY, typing a row count copies it into the column control as text, matching what
    ''' hScrolls1_ValueChanged does for value changes.
    ''' </summary>
    Private Sub hScrolls1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hScrolls1.KeyUp
        If yext = "ASS" Or yext = "LAY" Then hScrolls2.Text = hScrolls1.Text
    End Sub

    Private Sub hScrolls1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hScrolls1.ValueChanged
        ' Keeps the column count equal to the row count for ASS and LAY. For ASS the column
        ' control stays enabled, so the two counts can still be made to differ afterwards.
        If yext = "ASS" Or yext = "LAY" Then hScrolls2.Value = hScrolls1.Value
    End Sub

    ''' <summary>
    ''' If the row-name page is disabled, the selection is sent back to the last accepted page.
    ''' Otherwise this page, index 0, becomes the last accepted one.
    ''' </summary>
    Private Sub TabPage1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Enter
        'Sometimes this calls hscroll1.value be on the wrong tab.
        'If the user hits the page-down key the current tab does not
        'change but the contents of this tab are displayed.
        'So the intent of this code is correct but sometimes this
        'subroutine is called whether or not it should be.
        If SStab1.TabPages.Item("tabpage1").Enabled = False Then
            SStab1.SelectedIndex = currentTab
        Else
            currentTab = 0
        End If
    End Sub
    ''' <summary>
    ''' Same rule for the column-name page, index 1.
    ''' </summary>
    Private Sub TabPage2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.Enter
        'Sometimes this calls hscroll1.value be on the wrong tab.
        'If the user hits the page-down key the current tab does not
        'change but the contents of this tab are displayed.
        'So the intent of this code is correct but sometimes this
        'subroutine is called whether or not it should be.
        If SStab1.TabPages.Item("tabpage2").Enabled = False Then
            SStab1.SelectedIndex = currentTab
        Else
            currentTab = 1
        End If
    End Sub
    ''' <summary>
    ''' The third page has no enable check, so entering it is accepted.
    ''' </summary>
    Private Sub TabPage3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage3.Enter
        currentTab = 2
    End Sub

    ''' <summary>
    ''' Keeps Createframerownames2Enabled in step with whether the column count control is shown.
    ''' </summary>
    Private Sub picture3_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picture3.VisibleChanged
        Createframerownames2Enabled = picture3.Visible
    End Sub

    ''' <summary>
    ''' Title-only commit: it copies the box into yptitle and closes, without the count checks and
    ''' global updates of finished_OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        yptitle = Text3.text
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the title captured by Create_Activated and closes, leaving yptitle as it was.
    ''' </summary>
    Private Sub btnCancelTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelTitle.Click
        Text3.text = tempTitle
        Me.Close()
    End Sub
End Class
