' Fills the shared row-caption array yrname and column-caption array ycname for the data grid,
' choosing captions from the three-letter code in yext and then from submodel, minmaxtog, Eldavex
' and booknumber. When isettype is 1, many branches shift the existing captions one slot right so
' that a new first column or row can be inserted, or they rebuild default captions. Several
' branches also resize the caption arrays, or change the shared nrows and ncols counts or the
' caller's m and n. Any caller that reads those counts afterwards gets the adjusted sizes. The
' waiting-line case is handed off to waitline_setup.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Printing


Partial Public Class results
    Inherits System.Windows.Forms.Form

#Region "Historical Data Sets"
    ''' <summary>
    ''' Sets captions for the current model and may resize the grid. m and n are written back only
    ''' in the branches that assign them (FOR submodel 1, LEA, INV, QUA and PRO); in every other
    ''' branch they keep the caller's values. isettype 1 turns on the caption-insertion and
    ''' default-naming steps in most branches, and QUA uses isettype 2 as well.
    ''' </summary>
    Public Sub setupdataNAMES(ByVal isettype As Integer, ByRef m As Integer, ByRef n As Integer)
        ' These are declared As Object, so the loop counters and the arithmetic on them are
        ' late-bound. Str(icol - 1) still receives a number.
        Dim irow, icol, ipd As Object
        Dim pcttext As String = ""
        Dim unitlabel As String
        Dim pctpos, pdlen, outcols As Object
        Dim rowcount As Integer
        Dim pdtext As String
        Dim waitrows As Integer = 0
        rowcount = 0
        Dim rowprefix As String = ""
        ' If the code matches no Case below, nothing is changed: no caption, count, m or n.
        Dim mnc As String = yext
        Select Case mnc
            Case "LIN", "MIX", "INT"
                ' This writes one slot past the last data column, so ycname must have an upper
                ' bound of at least ncols + 1 at this point.
                ycname(ncols + 1) = "Equation form"
            Case "HJW"
                ycname(0) = "Pray 1"
                ycname(1) = "Hope"
                ycname(2) = "Why me"
            Case "CAP"
                ycname(0) = "Name"
                ycname(1) = "Inflow"
                ycname(2) = "Outflow"
            Case "PRD"
                If isettype = 1 Then
                    ' The loop runs from the top down so that each caption is copied before it is
                    ' overwritten. With nrows = 3, yrname(3) takes yrname(2) and then yrname(2)
                    ' takes yrname(1). The old yrname(3) is lost, and slot 1 is then freed for the
                    ' new caption.
                    For irow = nrows To 2 Step -1
                        yrname(irow) = yrname(irow - 1)
                    Next irow
                    yrname(1) = "Output (in units)"

                    ' This uses the same top-down shift across the columns. The last column's old
                    ' caption drops off so that column 1 can take the new caption.
                    For icol = ncols To 2 Step -1
                        ycname(icol) = ycname(icol - 1)
                    Next icol
                    ycname(1) = "$/input (optional)"
                End If
            Case "WOR"
                Select Case submodel
                    Case 1
                        If isettype = 1 Then
                            ' This uses the same right shift as in PRD, applied only when isettype
                            ' is 1. Calling it twice with isettype 1 would shift the captions
                            ' twice.
                            For icol = ncols To 2 Step -1
                                ycname(icol) = ycname(icol - 1)
                            Next icol
                            ycname(1) = "Perform rate %"
                        End If
                    Case 2
                        If isettype = 1 Then
                            ' With minmaxtog 1 the first three column captions are overwritten in
                            ' place and nothing is shifted. Any other value inserts one caption at
                            ' column 1.
                            If minmaxtog = 1 Then
                                ycname(1) = "Accuracy level (<1)"
                                ycname(2) = "Mean"
                                ycname(3) = "Standard deviation"
                            Else
                                For icol = ncols To 2 Step -1
                                    ycname(icol) = ycname(icol - 1)
                                Next icol
                                ycname(1) = "Accuracy level"
                            End If
                        End If
                    Case 3
                        ' Submodel 3 sets its row captions whatever isettype is.
                        yrname(1) = "Proportion (0 to 1)"
                        yrname(2) = "Accuracy level (0 to 1)"
                        ' Eldavex only replaces the second row caption, so it must come after the
                        ' default.
                        If Eldavex = True Then
                            yrname(2) = "Precision"
                        End If
                End Select

            Case "DEC"
                Select Case submodel
                    Case 1
                        yrname(0) = "Probabilities"
                    Case 2
                        ' This fills eight column captions but then limits ncols to 4, so only the
                        ' first four count as data columns in the shared count.
                        ycname(0) = "Branch"
                        ycname(1) = "Start Node"
                        ycname(2) = "End Node"
                        ycname(3) = "Branch Probability"
                        ' minmaxtog 1 labels column 4 as profit; any other value labels it as
                        ' cost.
                        If minmaxtog = 1 Then
                            ycname(4) = "Profit"
                        Else
                            ycname(4) = "Cost"
                        End If
                        ycname(5) = "Branch Use"
                        ycname(6) = "End node"
                        ycname(7) = "Node Type"
                        ycname(8) = "Node Value"
                        ncols = 4
                        yrname(0) = "Start"
                    Case 4
                        yrname(1) = "Profit per unit"
                        yrname(2) = "Profit per unit EXCESS"
                        yrname(3) = "Profit per unit SHORT"
                        yrname(4) = ""
                        yrname(5) = "Probability Distribution"
                        ycname(1) = "Parameter"
                        ycname(2) = "Value"
                        ' The value rows start at slot 6, after five parameter rows. With nrows =
                        ' 3, the captions go to rows 6, 7 and 8 and read "Value  1" to "Value  3",
                        ' because Str puts a leading space before a non-negative number.
                        For irow = 1 To nrows
                            yrname(irow + 5) = "Value " & Str(irow)
                        Next irow
                        ' Only with isettype 1 is nrows enlarged by the five parameter rows, so 3
                        ' becomes 8. yrname must already reach index nrows + 5 for the loop above.
                        If isettype = 1 Then
                            nrows = nrows + 5
                        End If
                    Case 5
                        If isettype = 1 Then
                            For icol = ncols To 2 Step -1
                                ycname(icol) = ycname(icol - 1)
                            Next icol
                            ycname(1) = "Weights"
                        End If
                End Select
            Case "BRE"
                Select Case submodel
                    Case 1
                        ' This uses the same insert-at-column-1 shift, here adding a cost-type
                        ' column.
                        If isettype = 1 Then
                            For icol = ncols To 2 Step -1
                                ycname(icol) = ycname(icol - 1)
                            Next icol
                            ycname(1) = "Cost Type"
                        End If
                    Case 2
                        ycname(1) = "Cost Type"
                        ycname(2) = "Costs"
                        ycname(3) = "Revenues"
                        yrname(1) = "Fixed Costs"
                        yrname(2) = "Variable costs"
                        yrname(3) = "Revenue per unit"
                    Case 3
                        ycname(0) = "Item"
                        ycname(1) = "Price"
                        ycname(2) = "Cost"
                        ycname(3) = "Forecast"
                End Select

            Case "FOR"
                If isettype = 1 Then
                    ' Submodels 1 and 2 share one column caption, submodel 4 gets actual and
                    ' forecast columns, and every other submodel inserts a coefficients column.
                    If submodel <= 2 Then
                        ycname(1) = "Demand(y)"
                        ' Order matters: the submodel 2 test comes last, so its caption wins over
                        ' the Eldavex caption.
                        If Eldavex = True Then ycname(1) = "Demand"
                        ' For submodel 2 this last assignment replaces both earlier captions.
                        If submodel = 2 Then ycname(1) = "Dpndnt var, Y"
                    ElseIf submodel = 4 Then
                        ycname(1) = "Actual"
                        ycname(2) = "Forecast"
                    Else
                        For icol = ncols To 2 Step -1
                            ycname(icol) = ycname(icol - 1)
                        Next icol
                        ycname(1) = "Coefficients"
                        ' The intercept caption goes in row slot 0, the header slot of the row
                        ' captions.
                        yrname(0) = "Intercept"
                    End If
                End If
                ' n is forced to 5 for submodel 1 whatever isettype is.
                If submodel = 1 Then
                    n = 5
                End If
            Case "FAC"
                If isettype = 1 Then
                    ' This inserts a weights column by shifting the captions right, as in the
                    ' other branches.
                    For icol = ncols To 2 Step -1
                        ycname(icol) = ycname(icol - 1)
                    Next icol
                    ycname(1) = "Weights"
                End If
            Case "LOC"
                If isettype = 1 Then

                    ' Submodels 2 and 3 overwrite captions in place. Only submodel 3 adds the
                    ' y-coordinate column, and submodel 4 sets row captions instead of column
                    ' captions.
                    Select Case submodel
                        Case 1
                            For icol = ncols To 2 Step -1
                                ycname(icol) = ycname(icol - 1)
                            Next icol
                            ycname(1) = "Weights"
                        Case 2, 3
                            ycname(1) = "Weight/# trips"
                            ycname(2) = "x-coord"
                            If submodel = 3 Then
                                ycname(3) = "y-coord"
                            End If
                        Case 4
                            yrname(1) = "Fixed costs"
                            yrname(2) = "Variable costs"
                    End Select
                End If

            Case "BAL"
                ' ReDim without Preserve discards every earlier column caption and leaves slots 0
                ' to 10, all empty until set below.
                ReDim ycname(10)
                ycname(0) = "TASK"
                If Eldavex = True Then ycname(0) = "WORK ELEMENT"
                ' minmaxtog is clamped into 1 to UBound(baloption). For example, 0 or any value
                ' past the bound becomes 1.
                If minmaxtog < 1 Or minmaxtog > UBound(baloption) Then minmaxtog = 1
                ' The column 1 caption comes from baloption, indexed by albtasktimeunit.
                ycname(1) = baloption(albtasktimeunit)

                ' Columns 2 to 7 get "Predecessor  1" through "Predecessor  6", which is six
                ' predecessor columns.
                For icol = 2 To 7 ' predecessors
                    ycname(icol) = "Predecessor " & Str(icol - 1)
                Next icol

            Case "REL"
                ' Submodel 1 captions row 1 and then the rows from 2 as backups numbered from 1,
                ' so with nrows = 3 the rows are Component, "Backup 1" and "Backup 2".
                If submodel = 1 Then
                    yrname(1) = "Component"
                    For irow = 2 To nrows
                        yrname(irow) = "Backup" & Str(irow - 1)
                    Next irow
                ElseIf submodel = 2 Or submodel = 3 Then
                    ' For submodels 2 and 3 every row is a numbered component, from 1 to nrows.
                    For irow = 1 To nrows
                        yrname(irow) = "Component" & Str(irow)
                    Next irow
                ElseIf submodel = 4 Then
                    yrname(1) = "Number of components in parallel"
                    yrname(2) = "Component reliability"
                    yrname(3) = "System reliability"
                ElseIf submodel = 5 Then
                    yrname(1) = "Number of components in series"
                    yrname(2) = "Component reliability"
                    yrname(3) = "System reliability"
                End If
                ' This runs for every REL submodel and captions each of the ncols columns as a
                ' numbered parallel system.
                For icol = 1 To ncols
                    ycname(icol) = "Parallel system" & Str(icol)
                Next icol
            Case "LEA"
                ' A four-row set is widened to five. Column 1 values in rows 2 to 4 of a move down
                ' one row (a(5,1) takes a(4,1), then a(4,1) takes a(3,1), then a(3,1) takes
                ' a(2,1)), and row 2 is then set to 1.
                If nrows = 4 Then
                    nrows = 5
                    For irow = 5 To 3 Step -1
                        a(irow, 1) = a(irow - 1, 1)
                    Next irow
                    a(2, 1) = 1
                End If

                If isettype = 1 Then
                    m = 5
                    ' With isettype 1 the array a is rebuilt empty at 5 by 2, so any values
                    ' shifted above are discarded. Only a(2,1) is set to 1, and m is fixed at 5.
                    ReDim a(5, 2)
                    a(2, 1) = 1
                End If
                ' ReDim without Preserve clears every row caption. Slots 1 to 5 are refilled
                ' below, and 6 to 9 stay empty.
                ReDim yrname(9)
                yrname(2) = "Unit number of base unit"
                yrname(1) = "Model selection"
                yrname(4) = "Unit number of last unit,N"
                unitlabel = "Y1"
                ' unitlabel is fixed here, so this caption always ends in "Y1".
                yrname(3) = "Labor time for base unit," & unitlabel

                ' Only row 5 depends on submodel: submodel 1 asks for a learning coefficient, and
                ' every other submodel asks for the last unit's labor time.
                If submodel = 1 Then
                    yrname(5) = "Learning coefficient (between 0 and 1)"
                Else
                    yrname(5) = "Labor time for last unit,YN"
                End If
                ycname(0) = "Parameter"
                ycname(1) = "Value"

            Case "AGG"
                ' Seven data columns are declared, but caption 5 is not set in this branch and
                ' keeps whatever value it held before.
                ncols = 7
                ycname(0) = "Period"
                ycname(1) = "Demand"
                ycname(2) = "Regular tm Capacity"
                ycname(3) = "Overtime Capacity"
                ycname(4) = "Subcontract Capacity"
                ycname(6) = "Unit costs"
                ycname(7) = "Value"
            Case "INV"
                ' Submodels 0 to 5 build a parameter-value grid. rowcount collects the row count
                ' and outcols the column count, and both are written to m, n and nrows at the end
                ' of this branch.
                If submodel <= 5 Then
                    outcols = 1
                    ncols = 1
                    If isettype = 1 Or submodel <> 5 Then
                        ' The row-caption array is sized from the incoming nrows so that the
                        ' price-range rows at 5 + irow fit. With nrows = 4 the bound is 14. When
                        ' submodel is 5 and isettype is not 1, the existing captions are kept
                        ' instead.
                        ReDim yrname(9 + nrows + 1)
                    End If
                    yrname(0) = "Model"
                    yrname(1) = "Demand rate(D)"
                    yrname(2) = "Setup/ordering cost(S)"
                    ' booknumber 3 swaps in other cost captions, and submodels 2 and 4 take a
                    ' setup-cost caption instead.
                    If booknumber = 3 Then
                        yrname(2) = "Ordering Cost(Co)"
                        If submodel = 2 Or submodel = 4 Then yrname(2) = "Setup Cost(Cs)"
                    End If
                    yrname(3) = "Holding/carrying cost(H)"
                    If booknumber = 3 Then yrname(3) = "Holding/carrying cost(Ch)"

                    If submodel = 1 Then
                        yrname(4) = "Unit cost"
                        yrname(5) = "Days per year or ..."
                        yrname(6) = "...Daily demand rate(d)"
                        yrname(7) = "Lead time (in days)"
                        yrname(8) = "Safety stock"
                        ' minmaxtog values of 1 or below are forced to 1. That gives four input
                        ' rows, while any higher value exposes all eight rows.
                        If minmaxtog <= 1 Then minmaxtog = 1
                        If minmaxtog = 1 Then
                            rowcount = 4
                        Else
                            rowcount = 8
                        End If
                    ElseIf submodel = 2 Or submodel = 4 Then
                        ' Submodels 2 and 4 share captions. Submodel 4 then relabels rows 6 and 7
                        ' and adds row 8, which raises rowcount from 7 to 8.
                        rowcount = 7
                        yrname(4) = "Daily production rate(p)"
                        yrname(5) = "Enter Days per year or"
                        yrname(6) = "Enter Daily demand rate(d)"
                        yrname(7) = "Unit cost"
                        If submodel = 4 Then
                            rowcount = 8
                            yrname(6) = "Daily demand rate(d)"
                            yrname(7) = "Backorder cost(G)"
                            yrname(8) = "Unit cost"
                        End If
                    ElseIf submodel = 3 Then
                        rowcount = 5
                        yrname(4) = "Backorder cost(B)"
                        yrname(5) = "Unit cost"

                    ElseIf submodel = 5 Or submodel = 0 Then
                        yrname(5) = "Price Ranges"
                        yrname(4) = ""
                        rowcount = 5 + nrows
                        If isettype = 1 Then
                            For irow = 1 To nrows
                                yrname(5 + irow) = rowprefix & Str(irow)
                            Next irow
                        End If
                        ' Price-range sets use three value columns instead of one.
                        outcols = 3
                        ncols = 3
                    End If
                    For irow = 1 To 3
                        fg = pcttext
                        pctpos = InStr(fg, "%")
                        If pctpos > 0 Then
                            fg = leftx(pcttext, pctpos - 1)
                        End If
                    Next irow
                    ' The caller's m and n and the shared nrows all take the computed size. For
                    ' example, submodel 3 ends with m = 5, n = 1 and nrows = 5.
                    m = rowcount
                    n = outcols
                    ycname(0) = "Parameter"
                    ycname(1) = "Value"
                    nrows = rowcount
                ElseIf submodel >= 10 Then
                    ' Submodels 10 and above share the first three rows. minmaxtog 1 asks for
                    ' revenue, cost and salvage value, and any other value asks for marginal
                    ' profit and loss, leaving row 3 blank.
                    If minmaxtog = 1 Then
                        yrname(1) = "Revenue per unit"
                        yrname(2) = "Cost per unit"
                        yrname(3) = "Salvage value per unit"
                    Else
                        yrname(1) = "Marginal profit per unit, MP"
                        yrname(2) = "Marginal loss per unit, ML"
                        yrname(3) = ""
                    End If
                    If submodel = 10 Then
                        yrname(5) = "DEMAND DISTRIBUTION"
                        yrname(4) = ""
                        ' With nrows = 4 the demand rows are 6 to 9, captioned "Demand 1" and so
                        ' on, which gives m = nrows = 9 and n = 2. yrname must already reach index
                        ' 5 + nrows, because it is not resized here.
                        rowcount = 5 + nrows
                        rowprefix = "Demand"
                        If isettype = 1 Then
                            For irow = 1 To nrows
                                yrname(5 + irow) = rowprefix & Str(irow)
                            Next irow
                        End If
                        outcols = 2
                        ncols = 2
                        m = rowcount
                        n = outcols
                        ycname(0) = "Parameter"
                        ycname(1) = "Value"
                        nrows = rowcount
                    ElseIf submodel = 11 Then
                        ' Submodel 11 has a fixed five-row, one-column layout, but outcols is set
                        ' to 2 while n and ncols are 1.
                        yrname(4) = "Mean"
                        yrname(5) = "Standard deviation"
                        outcols = 2
                        ncols = 1
                        m = 5
                        n = 1
                        ycname(0) = "Parameter"
                        ycname(1) = "Value"
                        nrows = m
                    End If

                ElseIf submodel = 6 Then
                    ' Submodel 6 sets only the column captions and changes no count.
                    ycname(0) = "Item name"
                    ycname(1) = "Demand"
                    ycname(2) = "Unit price"
                ElseIf submodel = 7 Then
                    yrname(1) = "(Daily) Demand (d-bar)"
                    yrname(2) = "(Daily) Demand std dev (sigma-d)"
                    yrname(3) = "Service level %"
                    yrname(4) = "Lead time (in days) (L)"
                    yrname(5) = "Lead time std dev (sigma L)"
                    ' Submodel 7 fixes the grid at five parameter rows, whatever nrows was before.
                    nrows = 5
                    ycname(0) = "Parameter"
                    ycname(1) = "Value"
                ElseIf submodel = 8 Then
                    yrname(1) = "Reorder point w/o safety stock"
                    yrname(2) = "Carrying cost per year"
                    yrname(3) = "Stockout cost"
                    yrname(4) = "Orders per year"
                    yrname(5) = ""
                    yrname(6) = "Probability Distribution"

                    ycname(1) = "Parameter"
                    ycname(2) = "Value"
                    ' This follows the DEC submodel 4 pattern with six parameter rows. Values
                    ' start at row 7, and with isettype 1 nrows grows by 6.
                    For irow = 1 To nrows
                        yrname(irow + 6) = "Value " & Str(irow)
                    Next irow
                    If isettype = 1 Then
                        nrows = nrows + 6
                    End If
                ElseIf submodel = 9 Then
                    ' minmaxtog 1 gives a four-row layout with two caption sets chosen by Eldavex.
                    ' Any other value gives seven rows.
                    If minmaxtog = 1 Then
                        nrows = 4
                        yrname(1) = "Daily demand"
                        yrname(2) = "Lead time"
                        yrname(3) = "Safety stock (UNITS)"
                        yrname(4) = "Kanban size"
                        If Eldavex = True Then
                            yrname(1) = "Daily Expected Demand"
                            yrname(2) = "Lead time (Wait + process)"
                            yrname(3) = "Safety stock %"
                            yrname(4) = "Kanban size"
                        End If
                    Else
                        nrows = 7
                        yrname(1) = "Setup cost"
                        yrname(2) = "Annual holding cost"
                        yrname(3) = "Daily production"
                        yrname(4) = "Annual Usage"
                        yrname(5) = "Daily usage"
                        yrname(6) = "Lead time"
                        yrname(7) = "Safety stock"
                    End If
                    ycname(0) = "Parameter"
                    ycname(1) = "Value"
                End If
            Case "MAT"
                ycname(0) = "Item name"
                ycname(1) = "Level"
                ycname(2) = "Lead time"
                ycname(3) = " # per parent"
                ycname(4) = " Onhand inventory"
                ycname(5) = " Lot size"
                ycname(6) = "Minimum Quantity"
                If Eldavex = True Then ycname(5) = "FOQ or POQ"
                If Eldavex = True Then ycname(6) = "Safety Stock"

                ' Columns 7 onward are the period columns, numbered from 1 to ncols - 6. With
                ' ncols = 9 they are columns 7, 8 and 9 for periods 1 to 3.
                For ipd = 1 To ncols - 6
                    icol = ipd + 6
                    pdtext = Str(icol - 6)
                    pdlen = Len(pdtext)
                    pdtext = rightx(pdtext, (pdlen - 1))
                    ycname(icol) = " pd" & pdtext
                    ' The test icol - 5 < 11 holds for periods 1 to 9, which get one extra leading
                    ' space before the caption.
                    If icol - 5 < 11 Then ycname(icol) = " " & ycname(icol)
                Next

            Case "LOT"
                ycname(0) = "Period"
                ycname(1) = "Demand"
                ycname(2) = "Produce"
                ycname(3) = ""
                ycname(4) = "Parameter"
                ycname(5) = "Value"
            Case "JOB"
                ' The column captions depend on ncols: 4, 5 or 2 get their own set, and any other
                ' count leaves the captions as they were.
                If isettype = 1 Then
                    If ncols = 4 Then

                        ycname(1) = "Date Received"
                        ycname(2) = "Prod Time"
                        ycname(3) = "Due Date"
                        ycname(4) = "# Opns"
                    End If
                    If ncols = 5 Then

                        ycname(1) = "Time Since Order Arrived"
                        ycname(2) = "Processing Time at Current Station"
                        ycname(3) = "Time to Due Date"
                        ycname(4) = "Number of Operations Remaining"
                        ycname(5) = "Shop Time Remaining"
                    End If
                    If ncols = 2 Then

                        ycname(1) = "Machine 1"
                        ycname(2) = "Machine 2"
                    End If
                End If
            Case "PRO"

                ' n is fixed at 18, and ReDim without Preserve clears all earlier column captions
                ' before they are rebuilt.
                n = 18
                ReDim ycname(18)
                ycname(0) = "Activity"
                ycname(1) = "Start node"
                ycname(2) = "End node"
                ycname(3) = "Optimistic time"
                ycname(4) = "Most Likely time"
                ycname(5) = "Pessimistic time"
                ycname(6) = "Activity time"
                ' Column 6 is relabeled for Eldavex with submodel 2, and for submodel 3. The
                ' submodel tests do not overlap, so at most one relabel applies.
                If Eldavex = True And submodel = 2 Then
                    ycname(6) = "Expected time"
                End If
                If submodel = 3 Then
                    ycname(6) = "Normal time"
                End If
                ycname(8) = "Normal Cost"
                If submodel = 4 Then
                    ycname(8) = "Activity Cost"
                End If
                ' Column 7 depends on submodel: a standard deviation for 5, a variance for 6, and
                ' crash time for every other value.
                Select Case submodel
                    Case 5
                        ycname(7) = "Standard Deviation"
                    Case 6
                        ycname(7) = "Variance"
                    Case Else
                        ycname(7) = "Crash time"
                End Select
                ycname(9) = "Crash Cost"
                ycname(10) = "Precedence (1 per col)"

                ' Columns 10 to 18 are captioned "Predecessor  1" through "Predecessor  9", and
                ' this loop runs after column 10's caption is set above.
                For icol = 10 To 18
                    ycname(icol) = "Predecessor" & Str(icol - 9)
                Next icol

            Case "QUA"
                ' Submodels 1 to 3 and 7 are fixed parameter lists. Submodels 4 to 6 are chart
                ' data with one row per sample.
                Select Case submodel
                    Case 1
                        yrname(1) = "AQL"
                        yrname(2) = "LTPD"
                        yrname(3) = "ALPHA"
                        yrname(4) = "BETA"
                    Case 2
                        yrname(1) = "U0"
                        yrname(2) = "U1"
                        yrname(3) = "ALPHA"
                        yrname(4) = "BETA"
                        yrname(5) = "SIGMA"
                    Case 3
                        yrname(1) = "AQL"
                        yrname(2) = "LTPD"
                        yrname(3) = "n"
                        yrname(4) = "c"
                    Case 4 ' P-chart
                        ycname(0) = "Sample Number"
                        ycname(1) = "Defects"
                        ' A single row is treated as a specification row instead of sample data,
                        ' so the column caption changes to match.
                        If nrows = 1 Then
                            ycname(1) = "Center line"
                        End If
                        If nrows > 1 Then
                            For irow = 1 To nrows
                                ' Row captions are replaced only for isettype 1 or when a row is
                                ' blank, so names already entered survive a later call.
                                If isettype = 1 Or yrname(irow) = "" Then yrname(irow) = "Sample " & Str(irow)
                            Next irow
                        Else
                            If isettype = 1 Or yrname(1) = "" Then yrname(1) = "Specification"
                        End If
                        n = 1 ' 2nd column not used for p-chart
                        ncols = 1
                    Case 5 ' X and R chart
                        ycname(0) = "Sample Number"
                        If minmaxtog = 1 Then
                            ycname(1) = "Mean"
                            ycname(2) = "Range"
                            ' The caption also depends on the checkbox option12 on the Create
                            ' form, and overrides "Mean" only when minmaxtog is 1.
                            If Create.option12.Checked Then
                                ycname(1) = "Value"
                            End If
                        End If
                        If minmaxtog = 3 Then
                            ycname(1) = "Mean"
                            ycname(2) = "Standard deviation"
                        End If
                        If isettype = 1 Then
                            If nrows > 1 Then
                                For irow = 1 To nrows
                                    If isettype = 1 Or yrname(irow) = "" Then yrname(irow) = "Sample " & Str(irow)
                                Next irow
                            Else
                                If isettype = 1 Or yrname(1) = "" Then yrname(1) = "Specification"

                            End If
                        End If
                        ' Only isettype 2 with minmaxtog 2 renumbers every column as an item, from
                        ' 1 to ncols.
                        If isettype = 2 And minmaxtog = 2 Then
                            For icol = 1 To ncols
                                ycname(icol) = "Item" & Str(icol)
                            Next icol
                        End If
                    Case 6 ' C-chart
                        ' This uses the same sample and specification row rule as the p-chart, but
                        ' here it runs for every isettype.
                        ycname(0) = "sample #"
                        ycname(1) = "# defects"
                        If nrows > 1 Then
                            For irow = 1 To nrows
                                If isettype = 1 Or yrname(irow) = "" Then yrname(irow) = "Sample " & Str(irow)
                            Next irow
                        Else
                            If isettype = 1 Or yrname(1) = "" Then yrname(1) = "Specification"
                        End If

                    Case 7
                        yrname(1) = "Upper tolerance limit"
                        yrname(2) = "Lower tolerance limit"
                        yrname(3) = "Mean (optional)"
                        yrname(4) = "Standard deviation"
                        ' Eldavex replaces only the two limit captions. Rows 3 and 4 keep the
                        ' captions set just above.
                        If Eldavex = True Then
                            yrname(1) = "Upper specification"
                            yrname(2) = "Lower specification"
                        End If
                End Select
                ' This sets the row count for each submodel. Fixed lists get 4 or 5, and chart
                ' submodels keep nrows. For any other submodel m keeps the caller's value, and
                ' nrows becomes that value below.
                Select Case submodel
                    Case 1
                        m = 4
                    Case 2
                        m = 5
                    Case 3
                        m = 4
                    Case 4, 5, 6
                        m = nrows
                    Case 7
                        m = 4
                End Select


                ' Chart submodels 4 to 6 keep their own column captions, and every other submodel
                ' gets the parameter-value header.
                If submodel < 4 Or submodel > 6 Then
                    ' setup data names
                    ycname(0) = "Parameter"
                    ycname(1) = "Value"
                End If
                nrows = m
            Case "WAI"
                ' The waiting-line captions and sizes are set entirely by waitline_setup, which
                ' receives isettype and the local waitrows counter, starting at 0.
                waitline_setup(isettype, waitrows)
            Case "SIM"
                ycname(0) = "Category name"
                ycname(1) = "Value"
                ycname(2) = "Frequency"
                ncols = 2
            Case "STA"
                Select Case submodel
                    ' Submodels 0 and 1 use two value columns. minmaxtog 2 relabels them for
                    ' grouped class data, and minmaxtog 3 relabels them for a discrete
                    ' distribution.
                    Case 0, 1
                        ycname(0) = "Category name"
                        ycname(1) = "Value"
                        ycname(2) = "Frequency or probability"
                        ncols = 2

                        If minmaxtog = 2 Then
                            ncols = 2
                            ycname(0) = "Class Interval"
                            ycname(1) = "Midpoint or value, xi"
                            ycname(2) = "Frequency, fi"


                        ElseIf minmaxtog = 3 Then


                            ncols = 2
                            ycname(0) = "Outcome"
                            ycname(1) = "Value, k"
                            ' vbCr puts a line break inside the caption, so the header shows on
                            ' two lines.
                            ycname(2) = "Probability " & vbCr & "Pr(X = k)"
                        End If
                    Case 2

                        yrname(1) = "Mean"
                        yrname(2) = "Standard deviation"
                        ' minmaxtog 1 needs one extra input row and minmaxtog 2 needs two cutoff
                        ' rows. Any other value adds no row caption beyond the mean and standard
                        ' deviation.
                        Select Case minmaxtog
                            Case 1
                                yrname(3) = "Probability between cutoffs"
                            Case 2
                                yrname(3) = "Left cutoff"
                                yrname(4) = "Right cutoff"
                        End Select
                        ycname(0) = "Parameter"
                        ycname(1) = "Value"
                    Case 3

                        yrname(1) = "Number of trials (n)"
                        yrname(2) = "Specific number (r)"
                        yrname(3) = "Probability of success (p)"
                        ycname(0) = "Parameter"
                        ycname(1) = "Value"
                    Case 4

                        yrname(1) = "Expected value (Lambda)"
                        yrname(2) = "Specific number (X)"
                        ycname(0) = "Parameter"
                        ycname(1) = "Value"
                    Case 5
                        yrname(1) = "Units per time (Mu)"
                        yrname(2) = "Specific number (X)"
                        ycname(0) = "Parameter"
                        ycname(1) = "Value"
                End Select

            Case "NET"
                ycname(1) = "Start node"
                ycname(2) = "End node"
                ' Submodel 1 asks for branch costs and submodel 2 for distances. Every other
                ' submodel asks for capacities in both directions, which adds column 4.
                If submodel = 1 Then
                    ycname(3) = "Cost"
                    ycname(0) = "Branch name"
                ElseIf submodel = 2 Then
                    ycname(3) = "Distance"
                Else
                    ycname(0) = "Branch name"
                    ycname(3) = "Capacity"
                    ycname(4) = "Reverse capacity"
                End If

            Case "MAR"
                ycname(1) = "Initial"
                ' Each row caption is reused as the column caption one slot to the right, after
                ' the initial column. With nrows = 3, rows 1 to 3 become columns 2 to 4, so ycname
                ' must reach index nrows + 1.
                For irow = 1 To nrows 'column names
                    ycname(irow + 1) = yrname(irow)
                Next

        End Select

    End Sub

#End Region


End Class
