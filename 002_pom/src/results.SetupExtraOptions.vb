' Fills in the extra-options area of the results form for the current model, based on shared
' settings such as yext, yext2, submodel, method, minmaxtog and Eldavex. The routine runs in four
' stages: model-specific frames and text boxes are filled, calling frame4set where the model uses
' value1 and value2; then the objective frame's captions and selection are set; then LIN, INT and
' MIX copy the chosen objective caption into row and column names; finally frames8 and Frames9 are
' adjusted. Callers pass isettype 2 to keep earlier choices and any other value to reset defaults.
Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any isettype other than 2 is a fresh setup: value1 and value2 start at zero and the model
    ''' defaults below are applied, while 2 restores the saved radio choices instead.
    ''' </summary>
    Public Sub setupdataEXTRAdata(ByVal isettype) ' isettype=2 is from second randomize screen
        'values 1 and 2 are used in frame4set 
        Dim n As Object
        If isettype = 2 Then
            'if from second randomize screen get optscale value
            Select Case resultsOptscale
                Case 1
                    optScale1.Checked = True
                Case 0
                    optscale0.Checked = True
            End Select
        Else
            value1 = 0
            value2 = 0
        End If
        ' Each case decides whether frame4set runs, always passing isettype so it can tell a fresh
        ' setup from a restore.
        Select Case yext
            Case "MIX", "CAP", "SIM", "BRE", "MAR", "NET"

                frame4set(isettype)
            Case "WOR"
                If submodel = 1 Then frame4set(isettype)
            Case "QUA"
                ' Only submodels from 4 up to but not including 7 use the extra frame.
                If submodel >= 4 And submodel < 7 Then frame4set(isettype)
            Case "DEC"
                ' Decision submodel 1 gets the frame except when booknumber is 2 or 5.
                If submodel = 1 And booknumber <> 2 And booknumber <> 5 Then frame4set(isettype)
            Case "LAY"
                frame4set(isettype)
            Case "LOC"
                If submodel = 4 Then frame4set(isettype)
            Case "FOR"

                ' The two-row reduction happens on every restore call, so nrows drops by 2 each
                ' time the second screen calls in.
                If isettype = 2 Then nrows = nrows - 2
                If iforetype = 0 Then iforetype = 1
                ' Whatever happened just before, iforetype ends equal to submodel.
                iforetype = submodel


                ' Together with the next line, only method 1 to 4 or 7 on submodel 1 shows the
                ' frame; methods 5 and 6 do not.
                If submodel = 1 And method <= 4 Then frame4set(isettype)
                If submodel = 1 And method = 7 Then frame4set(isettype)
                ' Str puts a leading space before non-negative numbers, so an albtime of 12 shows
                ' as " 12".
                cycletext4.Text = Str(albtime)
            Case "BAL"
                ' Zero or negative methods become 1; any value other than 1 selects the second
                ' option.
                If albcyctimemethod <= 0 Then albcyctimemethod = 1
                If albcyctimemethod = 1 Then
                    ExtraOpts1.Checked = True
                Else
                    ExtraOpts2.Checked = True
                End If
                ' The copy uses minmaxtog before it is range-checked; BAL is not in the later
                ' objective list, so it is not normalized here.
                albtasktimeunit = minmaxtog
                cycleText1.Text = Str(albunits)
                Cycletext2.Text = Str(albtime)
                ' Only units 1 to 3 pick a radio; any other value leaves the current selection
                ' alone.
                If albcyctimeunit > 0 And albcyctimeunit < 4 Then
                    If albcyctimeunit = 1 Then cycleTimeUnit1.Checked = True
                    If albcyctimeunit = 2 Then CycleTimeUnit2.Checked = True
                    If albcyctimeunit = 3 Then cycleTimeUnit3.Checked = True
                End If
            Case "PRO"
                cycletext3.Text = Str(albunits)
                cycletext0.Text = Str(albcyctimeunit)
                cycletext4.Text = Str(albtime)
            Case "INV"
                If submodel = 6 Then
                    ' Eldavex switches the ABC split from item counts (defaults 20 and 30) to
                    ' dollar volume (defaults 75 and 15). Defaults apply only when isettype is 1,
                    ' so restored values are kept.
                    If Eldavex Then
                        Frames4.Text = "Percent of number of items accounted for by A items (0-99)"
                        Frames5.Text = "Percent of number of items accounted for by B items (0-99)"
                        If isettype = 1 Then
                            value1 = 20
                            value2 = 30
                        End If

                    Else
                        Frames4.Text = "Percent of dollar volume accounted for by A items (0-99)"
                        Frames5.Text = "Percent of dollar volume accounted for by B items (0-99)"
                        If isettype = 1 Then
                            value1 = 75
                            value2 = 15
                        End If
                    End If
                    frame4set(isettype)
                ElseIf submodel <= 2 Then 'lot size model
                    Frames4.Text = "Order Quantity (0=EOQ)"

                    If isettype = 1 Then value1 = 0
                    frame4set(isettype)
                End If
            Case "JOB"
                ' The starting-day entry appears only when the first objective option is chosen
                ' and Eldavex is off.
                If minmaxtog = 1 And Eldavex = False Then
                    Frames4.Text = "Starting day"
                    If isettype = 1 Then
                        value1 = 0
                    End If
                    frame4set(isettype)
                End If
        End Select
        If isettype = 2 Then noloop = False
        ' Frames1 stays enabled only for forecasting or method 7; models matched below re-enable
        ' it.
        If yext <> "FOR" And method <> 7 Then Frames1.Enabled = False
        Select Case yext
            Case "MAT", "QUA", "STA", "INV", "DEC", "BRE", "LIN", "TRA", "ASS", "INT", "MIX", "NET", "LAY", "AGG", "PRO", "WAI"
                ' BRE, and NET unless submodel is 2, skip the objective setup and also skip the
                ' Frames9 visibility copy.
                If yext <> "BRE" Then
                    If Not (yext = "NET" And submodel <> 2) Then
                        'inventory lot size submodels, forecasting single equations
                        '    and spatial analysis
                        If isettype = 1 And yext = "GOA" Then minmaxtog = 2
                        ' Out-of-range values fall back to 1; a value of 3 is kept but checks
                        ' neither radio.
                        If minmaxtog <= 0 Or minmaxtog > 3 Then minmaxtog = 1
                        Select Case minmaxtog
                            Case 1
                                option3d11.Checked = True
                            Case 2
                                option3D12.Checked = True
                        End Select
                        ' The match key is normally yext2, where the submodel is appended to the
                        ' model code, such as INV1; PRO and WAI match on the model code alone.
                        n = yext2
                        If yext = "PRO" Then n = "PRO"
                        If yext = "WAI" Then n = "WAI"
                        If yext = "BAL" Then n = "BAL"
                        Select Case n
                            Case "MAT0", "QUA5", "STA2", "INV1", "LIN0", "TRA0", "ASS0", "DEC1", "DEC2", "DEC3", "INT0", "MIX0", "WAI", "QUA5", "LAY0", "NET2", "AGG0", "AGG1", "AGG2", "PRO", "WAI", "BAL"
                                ' Matched keys get an enabled Objective frame whose captions each
                                ' branch then replaces; unmatched keys keep the captions already
                                ' on the radios.
                                Frames1.Text = "Objective"
                                Frames1.Enabled = True
                                If yext = "DEC" Then
                                    option3d11.Text = ABPOMQM5.decoption(1)
                                    option3D12.Text = ABPOMQM5.decoption(2)
                                ElseIf yext = "MAT" Then
                                    Frames1.Text = "Indented Bill of Materials"
                                    option3d11.Text = "Display indented bill of materials"
                                    option3D12.Text = "Hide indented bill of materials"
                                    option3d11.Checked = True
                                ElseIf yext = "QUA" Then
                                    ' Quality control hides the objective frame and, when the
                                    ' second option is chosen, turns Frames0 into a Range or
                                    ' Standard Deviation choice.
                                    Frames1.Text = ""
                                    Frames1.Enabled = False
                                    If minmaxtog = 2 Then
                                        Frames0.Text = "Spread"
                                        optscale0.Text = "Range"
                                        optScale1.Text = "Standard Deviation"
                                        Frames0.Enabled = True
                                        Frames0.Height = Frames1.Height
                                    End If
                                ElseIf yext = "STA" Then
                                    Frames1.Text = "Compute"
                                    option3d11.Text = ABPOMQM5.staOptionNorm(1)
                                    option3D12.Text = ABPOMQM5.staOptionNorm(2)
                                    Frames0.Enabled = True
                                    Frames0.Text = "Tails"
                                    optscale0.Text = "One-tailed"
                                    optScale1.Text = "Two-tailed"
                                    'if from second randomize screen get optscale value
                                    If isettype = 2 Then
                                        Select Case resultsOptscale
                                            Case 1
                                                optScale1.Checked = True
                                            Case 0
                                                optscale0.Checked = True
                                        End Select
                                    Else
                                        optScale1.Checked = True
                                    End If
                                    Frames0.Height = Frames1.Height

                                ElseIf yext = "WAI" Then
                                    Frames1.Text = "Cost analysis"
                                    option3d11.Text = ABPOMQM5.waioption(1)
                                    option3D12.Text = ABPOMQM5.waioption(2)
                                ElseIf yext = "INV" Then
                                    If submodel <> 7 Then
                                        Frames1.Text = "Reorder point"
                                        option3d11.Text = ABPOMQM5.invoption(1)
                                        option3D12.Text = ABPOMQM5.invoption(2)
                                    ElseIf submodel = 7 Then
                                        Frames1.Text = "Kanban size"
                                        option3d11.Text = ABPOMQM5.invKoption(1)
                                        option3D12.Text = ABPOMQM5.invKoption(2)
                                    End If
                                ElseIf yext = "LAY" Then
                                    Frames1.Text = "Distances"
                                    option3d11.Text = ABPOMQM5.opeoption(1)
                                    option3D12.Text = ABPOMQM5.opeoption(2)
                                ElseIf yext = "PRO" Then
                                    Frames1.Text = "Network type"
                                    option3d11.Text = ABPOMQM5.projectoption(1)
                                    option3D12.Text = ABPOMQM5.projectoption(2)
                                ElseIf yext = "NET" Then
                                    Frames1.Text = "Network type"
                                    option3d11.Text = ABPOMQM5.netOption(1)
                                    option3D12.Text = ABPOMQM5.netOption(2)
                                ElseIf yext = "AGG" Then
                                    ' Only aggregate planning widens the frame; submodel 1 uses
                                    ' shared shortage captions and, when booknumber is 2,
                                    ' preselects the second one.
                                    Frames1.Width = 2250
                                    Frames1.Text = "Shortage"
                                    If submodel = 1 Then

                                        Frames1.Text = "Shortages"
                                        option3d11.Text = ABPOMQM5.shortOption(1)
                                        option3D12.Text = ABPOMQM5.shortOption(2)
                                        If booknumber = 2 Then option3D12.Checked = True
                                    Else
                                        Frames1.Text = "Shortages"
                                        option3d11.Text = "Not allowed"
                                        option3D12.Text = "Backordered"
                                    End If
                                ElseIf yext = "BAL" Then
                                    Frames1.Text = "Time unit for tasks"
                                    option3d11.Text = ABPOMQM5.baloption(1)
                                    option3D12.Text = ABPOMQM5.baloption(2)
                                Else
                                    option3d11.Text = "Maximize"
                                    option3D12.Text = "Minimize"
                                End If
                        End Select
                        ' Whatever captions the radios now carry become minmax(1) and minmax(2),
                        ' which the LIN, INT and MIX naming below reads by minmaxtog.
                        Frames1.Left = 0
                        ABPOMQM5.minmax(1) = option3d11.Text
                        ABPOMQM5.minmax(2) = option3D12.Text
                        ' Frames9 copies frames8's visibility before frames8 may be shown further
                        ' down, so it reflects frames8's earlier state.
                        Frames9.Visible = frames8.Visible
                    End If
                End If
            Case Else
                Frames9.Visible = frames8.Visible
        End Select
        If Frames1.Enabled = True Then

            If (yext = "LIN" Or yext = "INT" Or yext = "MIX") Then


                ' For these models minmaxtog is already 1 to 3 here, so only 3 is mapped back to 1
                ' before it indexes minmax.
                If minmaxtog > 2 Then minmaxtog = 1
                ycname(0) = ABPOMQM5.minmax(minmaxtog)

            End If
        End If

        ' Row name 0 gets the objective caption and column name 0 is cleared, replacing the column
        ' name set just above.
        If yext = "LIN" Or yext = "INT" Or yext = "MIX" Then
            yrname(0) = ABPOMQM5.minmax(minmaxtog)
            ycname(0) = ""
        End If
        ' frames8 and Frames9 always end up disabled. frames8 is made visible only for PRO
        ' submodel 3 when Eldavex is set.
        frames8.Enabled = False
        If yext = "PRO" And submodel = 3 And Eldavex = True Then
            frames8.Visible = True

        End If
        ' Frames9 keeps whatever visibility was copied earlier but cannot be used.
        Frames9.Enabled = False

    End Sub
End Class
