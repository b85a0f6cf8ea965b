''' <summary>
''' Lets the user pick a textbook example file from a hard-coded catalogue and open it. Two loaders
''' fill four parallel string arrays, two scans copy one consecutive run of those entries into
''' ExamplesList, and Button1 or a double-click turns the chosen row back into an array slot and
''' passes that file's path on. Load fills the arrays with loadByChapter; createListByChapter shows
''' the form itself and lists one chapter, while the GotFocus handler and Button4 rebuild the list
''' by yext through createList. Both scans share the istart flag and write textFileStart, the slot
''' of the first listed entry, which Button1_Click adds to the selected row to find the file. The
''' arrays must be filled before a scan, and each group being listed must sit in consecutive slots,
''' because a scan stops at the first entry after its run and the row-to-slot mapping assumes there
''' are no gaps. When a scan finds nothing by slot 200, it shows a message and closes the form.
''' </summary>
Public Class frmTextExamples

    ''' <summary>
    ''' These are parallel arrays: slot n of each describes the same example. Each has 201 slots (0
    ''' to 200). Slot 0 is never written or read, because the loaders and both scans start at 1. A
    ''' loader that writes past slot 200 throws IndexOutOfRangeException.
    ''' </summary>
    Dim exfile(200), exDescript(200), exExt(200), chapnum(200) As String
    ''' <summary>
    ''' Both scans share this flag. It turns True on the first match and goes back to False only
    ''' when a run of matches ends at a non-matching entry.
    ''' </summary>
    Dim istart As Boolean
    ''' <summary>
    ''' This is the array slot of the first entry shown in ExamplesList. Button1_Click adds the
    ''' selected row to it to find the file.
    ''' </summary>
    Public textFileStart As Integer   'first line in the list box

    Private Sub frmTextExamples_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    ''' <summary>
    ''' This lists every entry whose exExt equals yext and titles the form with modname. When
    ''' nothing matches, it shows a message and closes the form.
    ''' </summary>
    Private Sub createList()    'reads name into listbox so that user can choose question
        ' Clearing first keeps rows aligned with slots. Row 0 has to be the entry at
        ' textFileStart, and leftover rows from an earlier list would shift every row after them.
        ExamplesList.Items.Clear()
        Dim count As Integer
        count = 0
        ' The scan stops at the first entry after a run whose extension differs from yext. So
        ' entries with the same extension must be adjacent, as loadByModule writes them.
        ' loadByChapter groups by chapter instead, and there a chapter can mix extensions (CH 3
        ' has PRO, then STA, then PRO).
        Do
            ' The Do loop has no condition, so the method leaves only through one of the two Exit
            ' Sub paths below. Load puts chapter-ordered data in place. With that data and yext
            ' "PRO", the PRO entries sit at slots 6 to 13 and slot 14 holds STA, so eight rows are
            ' listed and SP3.7.pro at slot 15 is not.
            count = count + 1
            ' This comparison is case-sensitive, and every exExt value is written in upper case,
            ' so yext must be upper case to match.
            If exExt(count) = yext Then 'look for textbook examples with correct extension
                ' istart is still False only at the first match of the run, so this branch runs
                ' once per scan and fixes which slot becomes row 0.
                If Not istart Then 'first time have found correct example
                    ' With loadByModule data and yext "BRE", the run is slots 10 to 15, so this
                    ' stores 10 and the list gets six rows; selecting row 2 later opens slot 12.
                    textFileStart = count    'save first one in list of examples in this module
                End If
                ' Rows are added in slot order with no gaps, so an entry's row number equals its
                ' slot minus textFileStart.
                ExamplesList.Items.Add(exDescript(count))
                ' Setting the flag again on later matches changes nothing. What matters is that it
                ' is True once the run has begun, so the Else branch can tell the end of the run
                ' from the slots before it.
                istart = True
            Else
                ' A non-match with istart True is the first slot after the run, and nothing beyond
                ' it is examined. With chapter data and yext "INV", the run is slots 61 to 83 and
                ' slot 84 holds AGG, so exampleCH16.2.inv at slot 107 is never listed.
                If istart Then  'we already found them but now at end of list of this extension
                    ' The title is set only when a run of matches ends at a non-matching entry.
                    Label1.Text = modname & " Examples"
                    ' Neither scan resets this shared flag on entry, so it has to be False when
                    ' either one returns. Left True, the next scan would skip setting
                    ' textFileStart, and Button1_Click would add a stale start to the selected
                    ' row.
                    istart = False
                    ' The form stays open with the list filled; the user then picks a row and
                    ' Button1_Click takes over.
                    Exit Sub
                End If
                ' Only reached while no match has been found yet; slot 200 is the last one
                ' searched.
                If count >= 200 Then
                    ' MsgBox is modal, so the close below waits until the user dismisses the
                    ' message.
                    MsgBox("There are no textbook examples for this module")
                    ' With chapter data and yext "INT", nothing matches, because loadByChapter
                    ' writes no INT entry; the scan runs to slot 200 and ends here.
                    Me.Close()  'no appropriate example so get rid of form 
                    ' This exit is what stops the loop. Without it the scan would go on to slot
                    ' 201, past the arrays' upper bound, and throw IndexOutOfRangeException.
                    Exit Sub
                End If
            End If
        Loop
    End Sub
    ''' <summary>
    ''' This fills the list with every entry whose chapnum matches chapname, titles the form with
    ''' fullName, and returns the number of rows through icount. When nothing matches, it shows a
    ''' message and closes the form.
    ''' </summary>
    Sub createListByChapter(ByVal chapname As String, ByVal fullName As String, ByRef icount As Integer)
        ' Show must come before the scan. On the first call it raises Load, which runs
        ' loadByChapter and fills the arrays; scanning before that would find nothing.
        Me.Show()
        ' BringToFront puts the form at the top of the z-order, so a form that was already showing
        ' behind another window comes forward before its list is rebuilt.
        Me.BringToFront()
        ' Clearing after Show discards any rows an event handler added while the form was being
        ' shown. The rows below then come only from this chapter scan and line up with the
        ' textFileStart it sets.
        ExamplesList.Items.Clear()
        Dim count As Integer
        ' ititle records only whether a second extension has turned up in the chapter; its sole
        ' use is to make Label2 visible.
        Dim ititle As Boolean = False
        ' extension is filled from the first match before it is ever compared, so its starting
        ' value never takes part in a comparison.
        Dim extension As String = ""

        ' icount stays 0 when nothing matched; in that case the form has already been closed when
        ' this returns.
        icount = 0
        count = 0
        ' The scan stops at the first non-matching entry after a run of matches. All entries for
        ' one chapter must therefore sit next to each other in the arrays; a later entry for the
        ' same chapter, separated by another chapter, is never listed and would break the
        ' row-to-slot mapping in Button1_Click.
        Do        'go through list
            ' As in createList, the loop has no condition of its own and ends only through an Exit
            ' Sub. With loadByChapter data and chapname "CH 4", slots 16 to 34 match and slot 35
            ' is "CH 5", so the scan stops there with 19 rows.
            count = count + 1
            ' The comparison ignores case, so "ch 3" matches "CH 3".
            If LCase(chapnum(count)) = LCase(chapname) Then   'if there are any for this specific chapter
                ' istart is False only at the first match, so this block runs once per chapter
                ' scan.
                If Not istart Then
                    ' This overwrites any start left by an earlier createList, so after this
                    ' method the mapping in Button1_Click follows the chapter list. For "CH 9" it
                    ' stores 47.
                    textFileStart = count
                    ' The first match's extension is the one later entries are compared against.
                    extension = exExt(count) 'this was the first example for this chapter and will be the first in the listbox
                End If
                ' The first match never sets the flag, because extension was just taken from it.
                ' Any later entry with another extension shows the note in Label2. Nothing in this
                ' method hides Label2 again.
                If extension <> exExt(count) Then          'used to indicate that a different module is used in this chapter
                    ' For "CH 9", extension becomes "LAY" from slot 47, and slot 49 holds "BAL",
                    ' so the flag is set there. "CH 1" has only PRD entries, so for that chapter
                    ' Label2 keeps whatever visibility it already had.
                    ititle = True
                    ' Later entries that match the first extension again do not hide it. For "CH
                    ' 14", the LOT entry at slot 90 shows Label2, and it stays visible through the
                    ' MAT entry at slot 91.
                    Label2.Visible = ititle
                End If
                ExamplesList.Items.Add(exDescript(count))
                ' icount counts the rows added here, so on return it equals the number of rows in
                ' ExamplesList; "CH 3" gives 10.
                icount += 1
                istart = True
            Else                                'we already found some so now that we are at a different chapter

                ' Reaching a different chapter after a run of matches ends the scan. The title is
                ' set only on this path.
                If istart Then
                    ' The title uses fullName rather than chapname, so the caller chooses the
                    ' wording shown above the list while chapname only drives the match.
                    Label1.Text = fullName & " Examples"
                    ' Resetting the shared flag lets the next scan, by chapter or by extension,
                    ' set textFileStart afresh at its own first match.
                    istart = False
                    ' On this path icount already holds the row count, and the form stays open for
                    ' the user to pick a row.
                    Exit Sub
                End If
                ' Without a match by slot 200, the search gives up. Closing the form from inside a
                ' method that the caller invoked leaves the caller holding a closed form.
                If count >= 200 Then           'in this case there are no more examples left
                    ' With loadByChapter data, a chapname such as "CH 6" or "CH 11" ends up here.
                    ' Those chapters are stored only as "CH 6s" and "CH 11s", and the comparison
                    ' tests for equality, not for a prefix.
                    MsgBox("There are no textbook examples for this chapter or module.")         'no appropriate example so get rid of form 
                    ' Show, not ShowDialog, displayed the form at the top of this method, so Close
                    ' also disposes it. The instance cannot be shown again after this.
                    Me.Close()
                    ' As in createList, this Exit Sub is the only thing that ends the empty
                    ' search; without it the scan would read slot 201 and throw.
                    Exit Sub
                End If
            End If
        Loop
    End Sub


    ''' <summary>
    ''' If yext matches no entry, the createList run from here shows the no-examples message and
    ''' closes the form, whatever a chapter scan had listed before.
    ''' </summary>
    Private Sub frmTextExamples_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus

        ' Every time this fires, it clears the list and rebuilds it by extension from yext. That
        ' replaces any list built by createListByChapter and moves textFileStart.
        createList()
    End Sub

    ''' <summary>
    ''' This fills the arrays grouped by extension, in the order createList needs. It writes the
    ''' same slots as loadByChapter, so whichever loader ran last decides what each slot holds. It
    ''' leaves chapnum untouched, so chapter values from an earlier loadByChapter stay behind in
    ''' those slots.
    ''' </summary>
    Sub loadByModule()
        ' mcount is the slot about to be written. Each entry advances it first, so the entries
        ' fill slots 1 upward without gaps.
        Dim mcount As Integer
        mcount = 0

        ' Slots 1 to 5 form the AGG run. Each extension in this loader occupies one unbroken run
        ' of slots, which is what createList depends on. The runs follow alphabetical order, but
        ' only their contiguity matters to the scan.
        mcount = mcount + 1
        exfile(mcount) = "example2.agg"
        exDescript(mcount) = "Example 2: Roofing Supplier - A Constant Workforce"
        exExt(mcount) = "AGG"

        mcount = mcount + 1
        exfile(mcount) = "example3.agg"
        exDescript(mcount) = "Example 3: Roofing Supplier - Subrcontract within Constant Workforce"
        exExt(mcount) = "AGG"

        mcount = mcount + 1
        exfile(mcount) = "example4.agg"
        exDescript(mcount) = "Example 4: Roofing Supplier - Hiring and Layoffs"
        exExt(mcount) = "AGG"

        mcount = mcount + 1
        exfile(mcount) = "example5.agg"
        exDescript(mcount) = "Example 5: Aggregate Planning with the Transportation Method"
        exExt(mcount) = "AGG"

        mcount = mcount + 1
        exfile(mcount) = "SP13.2.agg"
        exDescript(mcount) = "Solv Prob 13.2: Delaware Plant - The Transportation Method"
        exExt(mcount) = "AGG"

        ' ASS occupies slots 6 and 7, so with yext "ASS", textFileStart is 6 and the list has two
        ' rows.
        mcount = mcount + 1
        exfile(mcount) = "example4.ass"
        exDescript(mcount) = "Example 4: First Printing - Assignment Method"
        exExt(mcount) = "ASS"

        mcount = mcount + 1
        exfile(mcount) = "SP15.1.ass"
        exDescript(mcount) = "Solv Prob 15.1: King Finance Corp - Assignment"
        exExt(mcount) = "ASS"

        ' BAL occupies slots 8 and 9; the run ends at slot 10, where BRE begins.
        mcount = mcount + 1
        exfile(mcount) = "example2.3.4.5.bal"
        exDescript(mcount) = "Example 2.3.4.5: Boeing - Balancing the Assembly Line"
        exExt(mcount) = "BAL"

        mcount = mcount + 1
        exfile(mcount) = "SP9.2.bal"
        exDescript(mcount) = "Solv Prob 9.2: Assembly Line Balancing"
        exExt(mcount) = "BAL"

        ' BRE occupies slots 10 to 15. With yext "BRE", row 4 maps to slot 14, SPS7.2.bre.
        mcount = mcount + 1
        exfile(mcount) = "example7.1.bre"
        exDescript(mcount) = "Example 7.1: Kleber Enterprises Software Choice Crossover Chart"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        exfile(mcount) = "examples7.5.bre"
        exDescript(mcount) = "Example s7.5: Stephens, Inc - Break-even Analysis"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        exfile(mcount) = "examples7.6.bre"
        exDescript(mcount) = "Example s7.6: Le Bistro - Multiproduct break-even analysis"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        exfile(mcount) = "SP7.1.bre"
        exDescript(mcount) = "Solv Prob 7.1: Bagot Copy Shop - Machine Choice"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        exfile(mcount) = "SPS7.2.bre"
        exDescript(mcount) = "Solv Prob S7.2: Lou Brenner - Breakeven Points"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        exfile(mcount) = "SPS7.3.bre"
        exDescript(mcount) = "Solv Prob S7.3: Dinner Theater - Multiproduct Break-even Analysis"
        exExt(mcount) = "BRE"


        ' CAP occupies slots 16 to 18; slot 19 starts DEC and ends a CAP list at three rows.
        mcount = mcount + 1
        exfile(mcount) = "exampleS7.9.cap"
        exDescript(mcount) = "Example S7.9: River Road Medical - Net Present Value"
        exExt(mcount) = "CAP"

        mcount = mcount + 1
        exfile(mcount) = "SP7.4.MachineA.cap" 'Bagot Copy Shop – Machine Choice
        exDescript(mcount) = "Solv Prob 7.4.MachineA: Machine Choice - Present Value Machine A"
        exExt(mcount) = "CAP"

        mcount = mcount + 1
        exfile(mcount) = "SP7.4.MachineB.cap" 'Bagot Copy Shop – Machine Choice
        exDescript(mcount) = "Solv Prob 7.4.MachineB: Machine Choice - Present Value Machine B"
        exExt(mcount) = "CAP"

        ' DEC occupies slots 19 to 28, ten rows. loadByChapter spreads these same ten entries over
        ' "CH 5", "CH 11s", "CH 7s" and "MOD A".
        mcount = mcount + 1
        exfile(mcount) = "exampleCH5.3.dec"
        exDescript(mcount) = "Example CH5.3: Decision Tree Applied to Product Design"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        exfile(mcount) = "exampleA1.A6.dec"
        exDescript(mcount) = "Example A1.A6: Getz Decision Tree"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        exfile(mcount) = "exampleA2.A3.A4.A5.dec"
        exDescript(mcount) = "Example A2.A3.A4.A5: Getz Product - Decision Table"
        exExt(mcount) = "DEC"


        mcount = mcount + 1
        exfile(mcount) = "exampleA7.dec"
        exDescript(mcount) = "Example A7: Getz Products Sequential Decision Tree"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        exfile(mcount) = "exampleS7.8.dec"
        exDescript(mcount) = "Example S7.8: Southern Hospital Capacity Expansion"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        exfile(mcount) = "SP5.1.dec"
        exDescript(mcount) = "Solv Prob 5.1: King Electronics - Design Option Selection"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        exfile(mcount) = "SPA.1.dec"
        exDescript(mcount) = "Solv Prob A.1: Dress Shop Decision Table"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        exfile(mcount) = "SPA.2.dec"
        exDescript(mcount) = "Solv Prob A.2: Amer's Ski Shop"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        exfile(mcount) = "SPA.3.dec"
        exDescript(mcount) = "Solv Prob A.3: Supermarket Decision Tree (without costs or profits)"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        exfile(mcount) = "ExampleS11.1.dec"
        exDescript(mcount) = "Example S11.1: Number of suppliers"
        exExt(mcount) = "DEC"

        ' FAC occupies slots 29 to 32. In loadByChapter, these four are split between "CH 2" and
        ' "CH 11s".
        mcount = mcount + 1
        exfile(mcount) = "ExampleCh2Ex1.fac"
        exDescript(mcount) = "Example Ch2Ex1: National Architects - Rating Provider Selection Criteria"
        exExt(mcount) = "FAC"

        mcount = mcount + 1
        exfile(mcount) = "SP2.2.fac"  'chapter 2 – facility location
        exDescript(mcount) = "Solv Prob 2.2: DeHoratius Electronics - Factor Rating"
        exExt(mcount) = "FAC"

        mcount = mcount + 1
        exfile(mcount) = "SPS11.3.fac"
        exDescript(mcount) = "Solv Prob S11.3: Office Supply Center - Supplier Choice"
        exExt(mcount) = "FAC"

        mcount = mcount + 1
        exfile(mcount) = "exampleS11.3.fac"
        exDescript(mcount) = "Example S11.3: Creative Toys"
        exExt(mcount) = "FAC"

        ' FOR occupies slots 33 to 51, 19 rows. With yext "FOR", row 12 maps to slot 33 + 12 = 45,
        ' SP4.1.for.
        mcount = mcount + 1
        exfile(mcount) = "example1.for"
        exDescript(mcount) = "Example 1: Donna's Garden Supply - Moving Average"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example2.for"
        exDescript(mcount) = "Example 2: Donna's Garden Supply - Weighted Moving Average"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example3.for"
        exDescript(mcount) = "Example 3: Car Sales - Exponential Smoothing"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example4.alphaEquals10.for"
        exDescript(mcount) = "Example 4.alphaEquals10: Port of Baltimore MAD - Exponential Smoothing, alpha=.1"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example4.alphaEquals50.for"
        exDescript(mcount) = "Example 4.alphaEquals50: Port of Baltimore MAD - Exponential Smoothing, alpha=.5"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example5.6.for"
        exDescript(mcount) = "Example 5.6: MSE and MAPE: Port of Baltimore - Exponential Smoothing, alpha=.1; change for .5 "
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example7.for"
        exDescript(mcount) = "Example 7: Portland Pollution Control mfg - Trend-Adjusted Exponential Smooothing"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example8.for"
        exDescript(mcount) = "Example 8: NY Edison - Least Squares"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example9.for"
        exDescript(mcount) = "Example 9: Des Moines Distributor - Seasonal Indices"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example12.13.14.for"
        exDescript(mcount) = "Example 12.13.14: Nodel Construction Co - Linear Regression"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example15.for"
        exDescript(mcount) = "Example 15: Regression Projection for Nodel Construction"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "example16.for"
        exDescript(mcount) = "Example 16: Carlson's Bakery - Tracking Signal"
        exExt(mcount) = "FOR"
        mcount = mcount + 1
        exfile(mcount) = "SP4.1.for" 'chapter 4 - forecasting
        exDescript(mcount) = "Solv Prob 4.1: Nevada VW Dealer - Exponential smoothing"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "SP4.2.for"
        exDescript(mcount) = "Solv Prob 4.2: Portland Pollution Control Mfg - Trend-Adjusted Exponential Smooothing Continued"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "SP4.3.for"
        exDescript(mcount) = "Solv Prob 4.3: Walgreens - Multiple Methods"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "SP4.4.for"
        exDescript(mcount) = "Solv Prob 4.4: Error Computations"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "SP4.5.for"
        exDescript(mcount) = "Solv Prob 4.5: Toronto Towers Room Registrations - Trend Equation"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "SP4.7.for"
        exDescript(mcount) = "Solv Prob 4.7: Haksever Sales vs Budget Regression"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        exfile(mcount) = "SP4.8.for"
        exDescript(mcount) = "Solv Prob 4.8: Haksever Sales Coefficient of Determination"
        exExt(mcount) = "FOR"

        ' INT is the single entry at slot 52, and loadByChapter writes no INT entry. So an "INT"
        ' list can only appear once this loader has filled the arrays, and it has one row.
        mcount = mcount + 1
        exfile(mcount) = "exampleB5.int"
        exDescript(mcount) = "Example B5: Sitka Mfg. Plant Location"
        exExt(mcount) = "INT"

        ' INV occupies slots 53 to 75, 23 rows, the longest run in this loader.
        mcount = mcount + 1
        exfile(mcount) = "example1.inv"
        exDescript(mcount) = "Example 1: Silicon Chips Inc. - ABC Analysis"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example3.4.5.inv"
        exDescript(mcount) = "Example 3.4.5: Sharp, Inc. - EOQ Model"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example6.inv"
        exDescript(mcount) = "Example 6: Sharp Inc., - EOQ is a Robust Model"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example7.inv"
        exDescript(mcount) = "Example 7: iPhones Reorder Points"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example8.inv"
        exDescript(mcount) = "Example 8: Nathan Mfg Inc. - Production Order Quantity Model"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example9.inv"
        exDescript(mcount) = "Example 9: Beehner Electronics - Quantity Discount Model"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example10.inv"
        exDescript(mcount) = "Example 10: Rivera Optical - Safety Stock With Discrete Demand and Constant Lead Time"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example11.inv"
        exDescript(mcount) = "Example 11: Memphis Regional - Safety Stock with Normal Demand"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example12.inv"
        exDescript(mcount) = "Example 12: Circuit Town Laptops ROP for Variable Demand and Constant Lead Time"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example13.inv"
        exDescript(mcount) = "Example 13: Circuit Town Digital Cameras ROP for Constant Demand and Variable Lead Time"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example14.inv"
        exDescript(mcount) = "Example 14: Circuit Town 9 Volt Batteries ROP for Variable Demand and Variable Lead Time"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "example15.inv"
        exDescript(mcount) = "Example 15: Pat Morrow - Single Period Inventory"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP12.1.inv"
        exDescript(mcount) = "Solv Prob 12.1: Sam Whitfield ABC Analysis"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP12.2.inv"
        exDescript(mcount) = "Solv Prob 12.2: Fisher Computer Corp. - EOQ"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP12.3.inv"
        exDescript(mcount) = "Solv Prob 12.3: Meyers' Stationery Reorder Point"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP12.4.inv"
        exDescript(mcount) = "Solv Prob 12.4: Presby Inc. Production Quantity"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP12.5.inv"
        exDescript(mcount) = "Solv Prob 12.5: Whole Nature - New Supplier"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP12.6.inv"
        exDescript(mcount) = "Solv Prob 12.6: Kumar Inc. - Reorder Point"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP12.7.inv"
        exDescript(mcount) = "Solv Prob 12.7: Satterfield Corp - Safety Stock"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP12.8.inv"
        exDescript(mcount) = "Solv Prob 12.8: Sarah's Discount Emporium - ROP and Safety Stock"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP12.9.inv"
        exDescript(mcount) = "Solv Prob 12.9: Arnold Palmer Hospital - ROP"
        exExt(mcount) = "INV"

        ' example2Chapter16.inv and SP16.1.inv finish the INV run here. loadByChapter files both
        ' under "CH 12" and adds exampleCH16.2.inv under "CH 16", an entry this loader does not
        ' write.
        mcount = mcount + 1
        exfile(mcount) = "example2Chapter16.inv"
        exDescript(mcount) = "Example 2Chapter16: Hobbs Bakery - Number of Kanbans"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        exfile(mcount) = "SP16.1.inv"
        exDescript(mcount) = "Solv Prob 16.1: Krupp Refrigeration - Number of Kanbans"
        exExt(mcount) = "INV"

        ' JOB occupies slots 76 to 81. In loadByChapter, these six sit in "CH 15" between ASS
        ' entries.
        mcount = mcount + 1
        exfile(mcount) = "example5.job"
        exDescript(mcount) = "Example 5: Mira Oberg Architects Priority Rules for Dispatching"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        exfile(mcount) = "example6.job"
        exDescript(mcount) = "Example 6: Zyco Medical Testing - Critical Ratio"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        exfile(mcount) = "example7.job"
        exDescript(mcount) = "Example 7: Two Machines: Johnson's Rule"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        exfile(mcount) = "SP15.2.job"
        exDescript(mcount) = "Solv Prob 15.2: Dallas Defense Contractor  - FCFS"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        exfile(mcount) = "SP15.3.job"
        exDescript(mcount) = "Solv Prob 15.3: Dallas Defense Contractor  - SPT"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        exfile(mcount) = "SP15.4.5.job"
        exDescript(mcount) = "Solv Prob 15.4.5: Two Machines: Johnson's Rule"
        exExt(mcount) = "JOB"

        ' LAY occupies slots 82 to 85. Here SP9.1.lay comes before SP9.1.Improved.lay;
        ' loadByChapter stores them the other way round, so their row order depends on which
        ' loader ran last.
        mcount = mcount + 1
        exfile(mcount) = "example1.Part1.lay"
        exDescript(mcount) = "Example 1.Part1: Walters Company Process Layout, Part 1, Layout Cost"
        exExt(mcount) = "LAY"

        mcount = mcount + 1
        exfile(mcount) = "example1.Part2.lay"
        exDescript(mcount) = "Example 1.Part2: Walters Company Process Layout, Part 2, Improved Layout"
        exExt(mcount) = "LAY"

        mcount = mcount + 1
        exfile(mcount) = "SP9.1.lay" 'chapter 9 – operations layout
        exDescript(mcount) = "Solv Prob 9.1: Aero Maintenance"
        exExt(mcount) = "LAY"

        mcount = mcount + 1
        exfile(mcount) = "SP9.1.Improved.lay"

        exDescript(mcount) = "Solv Prob 9.1.Improved: Aero Maintenance Layout Improved"
        exExt(mcount) = "LAY"

        ' LEA occupies slots 86 to 89. In loadByChapter, exampleE1.lea belongs to "CH 9" and the
        ' other three to "MOD E".
        mcount = mcount + 1
        exfile(mcount) = "exampleE1.lea"
        exDescript(mcount) = "Example E1: Neil Carver Dental Audit"
        exExt(mcount) = "LEA"

        mcount = mcount + 1
        exfile(mcount) = "exampleE2.E3.lea"
        exDescript(mcount) = "Example E2.E3: Great Lakes, Inc."
        exExt(mcount) = "LEA"

        mcount = mcount + 1
        exfile(mcount) = "exampleE4.lea"
        exDescript(mcount) = "Example E4: Great Lakes - Revised Estimate"
        exExt(mcount) = "LEA"

        mcount = mcount + 1
        exfile(mcount) = "exampleE5.lea"
        exDescript(mcount) = "Example E5: Boeing - Computing the Learning Curve Rate"
        exExt(mcount) = "LEA"

        ' LIN occupies slots 90 to 97. exampleB5.mix sits in its own MIX run at slot 114, so an
        ' "LIN" list leaves it out, while the "MOD B" chapter list includes it.
        mcount = mcount + 1
        exfile(mcount) = "exampleB0.lin"
        exDescript(mcount) = "Example B0: Glickman Electronics"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        exfile(mcount) = "exampleB1.lin"
        exDescript(mcount) = "Example B1: Cohen Chenicals - Minimization"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        exfile(mcount) = "ExampleB2.lin"
        exDescript(mcount) = "Example B2: Failsafe Electronics Production Mix"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        exfile(mcount) = "exampleB3.lin"
        exDescript(mcount) = "Example B3: Feed N Ship Diet Problem"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        exfile(mcount) = "exampleB4.lin"
        exDescript(mcount) = "Example B4: Mexico City Bank - Scheduling Bank Tellers"
        exExt(mcount) = "LIN"


        mcount = mcount + 1
        exfile(mcount) = "SPB.1.lin"
        exDescript(mcount) = "Solv Prob B.1: Smith's Clothing Product Mix"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        exfile(mcount) = "SPB.2.lin"
        exDescript(mcount) = "Solv Prob B.2: Dale Pruitt Wholesale"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        exfile(mcount) = "SPB.3.lin"
        exDescript(mcount) = "Solv Prob B.3: Holiday Meal Feed Mix"
        exExt(mcount) = "LIN"

        ' LOC occupies slots 98 to 103. With yext "LOC", row 3 maps to slot 101, SP8.1.loc.
        mcount = mcount + 1
        exfile(mcount) = "example1.loc"
        exDescript(mcount) = "Example 1: Five Flags Factor Rating"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        exfile(mcount) = "example2.loc"
        exDescript(mcount) = "Example 2: European Ignitions Mfg, Cost-Volume Analysis"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        exfile(mcount) = "example3.loc"
        exDescript(mcount) = "Example 3: Quain's Discount Dept Store - Center of Gravity"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        exfile(mcount) = "SP8.1.loc"
        exDescript(mcount) = "Solv Prob 8.1: Washington DC Drug Treatment Clinic"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        exfile(mcount) = "SP8.2.loc"
        exDescript(mcount) = "Solv Prob 8.2: Kuo Foundry Location Decision"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        exfile(mcount) = "SP8.3.loc"
        exDescript(mcount) = "Solv Prob 8.3: Metropolis Public Library New Branch Location"
        exExt(mcount) = "LOC"

        ' LOT occupies slots 104 to 109; MAT follows at 110, so a LOT list stops at six rows.
        mcount = mcount + 1
        exfile(mcount) = "example3.lot"
        exDescript(mcount) = "Example 3: Hip Replacements Inc., Lot for Lot"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        exfile(mcount) = "example4.lot"
        exDescript(mcount) = "Example 4: Speaker Kits, Inc. - Lot for Lot"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        exfile(mcount) = "example5.lot"
        exDescript(mcount) = "Example 5: Speaker Kits, Inc. -EOQ"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        exfile(mcount) = "example6.lot"
        exDescript(mcount) = "Example 6: Speaker Kits, Inc. -POQ"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        exfile(mcount) = "SP14.3.lot"
        exDescript(mcount) = "Solv Prob 14.3: Hip Replacements , Inc. - Lot for Lot"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        exfile(mcount) = "SP14.4.lot"
        exDescript(mcount) = "Solv Prob 14.4: Hip Replacements , Inc. - EOQ and POQ"
        exExt(mcount) = "LOT"


        ' MAT occupies slots 110 to 113. In loadByChapter, these alternate with LOT entries inside
        ' "CH 14".
        mcount = mcount + 1
        exfile(mcount) = "example1.2.mat"
        exDescript(mcount) = "Example 1.2: Speaker Kits, Inc. - Gross Requirements"
        exExt(mcount) = "MAT"

        mcount = mcount + 1
        exfile(mcount) = "example3.mat"
        exDescript(mcount) = "Example 3: Speaker Kits, Inc. - Net Requirements Including Onhand Inventory"
        exExt(mcount) = "MAT"

        mcount = mcount + 1
        exfile(mcount) = "SP14.1.mat"
        exDescript(mcount) = "Solv Prob 14.1: MRP for Product Alpha"
        exExt(mcount) = "MAT"

        mcount = mcount + 1
        exfile(mcount) = "SP14.2.mat"
        exDescript(mcount) = "Solv Prob 14.2: MRP for Product Alpha with Onhand inventory"
        exExt(mcount) = "MAT"

        ' MIX is the single entry at slot 114. Its description repeats the INT entry at slot 52,
        ' so the two can only be told apart by which extension list they appear in.
        mcount = mcount + 1
        exfile(mcount) = "exampleB5.mix"
        exDescript(mcount) = "Example B5: Sitka Mfg. Plant Location"
        exExt(mcount) = "MIX"

        ' PRD occupies slots 115 to 117. They are the same three files that make up "CH 1" in
        ' loadByChapter.
        mcount = mcount + 1
        exfile(mcount) = "example2.prd"
        exDescript(mcount) = "Example 2: Collins Title Insurance Productivity"
        exExt(mcount) = "PRD"

        mcount = mcount + 1
        exfile(mcount) = "SP1.1.prd"
        exDescript(mcount) = "Solv Prob 1.1: Modern Lumber Productivity Change"
        exExt(mcount) = "PRD"

        mcount = mcount + 1
        exfile(mcount) = "SP1.2.prd"
        exDescript(mcount) = "Solv Prob 1.2: Modern Lumber Multifactor Productivity"
        exExt(mcount) = "PRD"

        ' PRO occupies slots 118 to 126. Here all nine PRO entries form one run, unlike the
        ' chapter data, where the STA entry at slot 14 splits them.
        mcount = mcount + 1
        exfile(mcount) = "example2.pro"
        exDescript(mcount) = "Example 2: Milwaukee Paper - Activity on Node Graph"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        exfile(mcount) = "example3.pro"
        exDescript(mcount) = "Example 3: Milwaukee Paper - Activity on Arrow Graph"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        exfile(mcount) = "example4.5.6.7.pro"
        exDescript(mcount) = "Example 4.5.6.7: Milwaukee Paper Analysis"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        exfile(mcount) = "example8.9.10.11.pro"
        exDescript(mcount) = "Example 8.9.10.11: Milwaukee Paper 3 time Estimates (a,m,b) Analysis"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        exfile(mcount) = "example12.pro"
        exDescript(mcount) = "Example 12: Milwaukee Paper - Project Crashing"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        exfile(mcount) = "SP3.1.pro" ' Chapter 3 project management
        exDescript(mcount) = "Solv Prob 3.1: Construct an AON Network"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        exfile(mcount) = "SP3.3.pro"
        exDescript(mcount) = "Solv Prob 3.3: Calcuulate Critical Path Given Mean and Variance of Activities"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        exfile(mcount) = "SP3.4.5.pro"
        exDescript(mcount) = "Solv Prob 3.4.5: Tom Harlow - Compute Expected Time and Variance for Activities"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        exfile(mcount) = "SP3.7.pro"
        exDescript(mcount) = "Solv Prob 3.7: Project Crashing/Time-Cost Tradeoffs"
        exExt(mcount) = "PRO"

        ' QUA occupies slots 127 to 138, twelve rows, the same twelve entries as "CH 6s" in
        ' loadByChapter.
        mcount = mcount + 1
        exfile(mcount) = "ExampleS1.qua"
        exDescript(mcount) = "Example S1: Oat Flakes - Control Limits Using Mean and Standard Deviation"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "ExampleS2.qua"
        exDescript(mcount) = "Example S2: Super Cola - Control Limits using Mean and Range"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "ExampleS3.qua"
        exDescript(mcount) = "Example S3: Ned Fairly - Setting Range Limits (Raw Data used)"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "ExampleS4.qua"
        exDescript(mcount) = "Example S4: Mosier Data Systems - Control Limits for Percent Defective"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "ExampleS5.qua"
        exDescript(mcount) = "Example S5: Red Top Cab - Control Limits for Number of Defects"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "ExampleS6.qua"
        exDescript(mcount) = "Example S6: GE Insurance - Process Capability"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "ExampleS7.qua"
        exDescript(mcount) = "Example S7: Process Capability Index"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "SP6.1.qua"
        exDescript(mcount) = "Solv Prob 6.1: Control Limit Computation using Mean and Range Specifications"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "SP6.2.qua"
        exDescript(mcount) = "Solv Prob 6.2: Control Limit Computation using Mean and Range Data"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "SP6.3.qua"
        exDescript(mcount) = "Solv Prob 6.3: Allied Distributors - Control Limits for Percent Defective"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "SP6.4.qua"
        exDescript(mcount) = "Solv Prob 6.4: Ettlie Engineering - Computation of Capability Index"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        exfile(mcount) = "SP6.5.qua"
        exDescript(mcount) = "Solv Prob 6.5: American South Airlines - c chart"
        exExt(mcount) = "QUA"

        ' REL occupies slots 139 to 142. In loadByChapter, an STA entry sits among them inside "CH
        ' 17".
        mcount = mcount + 1
        exfile(mcount) = "example1.rel" 'chapter 17 reliability
        exDescript(mcount) = "Example 1: National Bank - Reliability in Series"
        exExt(mcount) = "REL"

        mcount = mcount + 1
        exfile(mcount) = "example3.rel"
        exDescript(mcount) = "Example 3: National Bank - Reliability with Backup"
        exExt(mcount) = "REL"

        mcount = mcount + 1
        exfile(mcount) = "SP17.1.rel"
        exDescript(mcount) = "Solv Prob 17.1: Sullivan Wrist Calculator - Reliability in Series"
        exExt(mcount) = "REL"

        mcount = mcount + 1
        exfile(mcount) = "SP17.2.rel"
        exDescript(mcount) = "Solv Prob 17.2: Sullivan Wrist Calculator - Reliability in Series with Backups"
        exExt(mcount) = "REL"

        ' STA is the single entry at slot 143. example17.5.sta is written only by loadByChapter.
        ' On chapter data, an "STA" list stops after slot 14 with one row.
        mcount = mcount + 1
        exfile(mcount) = "SP3.6.sta"
        exDescript(mcount) = "Solv Prob 3.6: Probability of Project Completion"
        exExt(mcount) = "STA"

        ' TRA occupies slots 144 and 145.
        mcount = mcount + 1
        exfile(mcount) = "exampleC1.C2.C3.tra"
        exDescript(mcount) = "Example C1.C2.C3: Arizona Plumbing - Northwest Corner Method"
        exExt(mcount) = "TRA"

        mcount = mcount + 1
        exfile(mcount) = "SPC.1NewOrleans.tra"
        exDescript(mcount) = "Solv Prob C.1NewOrleans: Williams Auto Top Carriers - using New Orleans"
        exExt(mcount) = "TRA"

        ' WAI occupies slots 146 to 154, nine rows.
        mcount = mcount + 1
        exfile(mcount) = "exampleD1.D2.wai"
        exDescript(mcount) = "Example D1.D2: Golden Muffler - Single Server Queue"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        exfile(mcount) = "exampleD3.wai"
        exDescript(mcount) = "Example D3: Golden Muffler - Multiple-Server Queue"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        exfile(mcount) = "exampleD4.wai"
        exDescript(mcount) = "Example D4: Alaska National Bank - Multiple-Server Analysis"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        exfile(mcount) = "exampleD5.wai"
        exDescript(mcount) = "Example D5: Inman Recycling - Constant-Service Time"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        exfile(mcount) = "exampleD7.wai"
        exDescript(mcount) = "Example D7: Dept of Energy Finite Population Model"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        exfile(mcount) = "spD1.wai"
        exDescript(mcount) = "Solv Prob D1: Das Brick Distibutors"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        exfile(mcount) = "spD2.wai"
        exDescript(mcount) = "Solv Prob D2: Das Brick Distibutors with Costs"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        exfile(mcount) = "spD3.wai"
        exDescript(mcount) = "Solv Prob D3: Das Brick - Multiple Platforms/Servers"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        exfile(mcount) = "spD4.wai"
        exDescript(mcount) = "Solv Prob D4: Mount Sinai Surgery - Finite Population"
        exExt(mcount) = "WAI"

        ' WOR occupies slots 155 to 161, the last run in this loader.
        mcount = mcount + 1
        exfile(mcount) = "example1.wor" 'chapter 10 – work measurement
        exDescript(mcount) = "Example 1: Red Lobster - Determining Normal and Standard Time"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        exfile(mcount) = "example2.wor"
        exDescript(mcount) = "Example 2: Mgt Sci Associates - Using Time Studies to Compute Standard Time"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        exfile(mcount) = "example3.wor"
        exDescript(mcount) = "Example 3: Walt Kimball Mfg., - Computing Sample Size"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        exfile(mcount) = "example5.wor"
        exDescript(mcount) = "Example 5: Michigan County Welfare Office"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        exfile(mcount) = "SP10.2.wor"
        exDescript(mcount) = "Solv Prob 10.2: Stopwatch Time Study"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        exfile(mcount) = "SP10.3.wor"
        exDescript(mcount) = "Solv Prob 10.3: Computation of Sample Size"
        exExt(mcount) = "WOR"

        ' This is the last entry written, so mcount ends at 161 and slots 162 to 200 keep what
        ' they held. After loadByChapter, slot 162 still has a LEA entry; it only ends the WOR run
        ' at slot 161, which would end there anyway.
        mcount = mcount + 1
        exfile(mcount) = "SP10.4.wor"
        exDescript(mcount) = "Solv Prob 10.4: Amor Mfg. - Computation of Number of Observations"
        exExt(mcount) = "WOR"

    End Sub
    ''' <summary>
    ''' This fills the arrays grouped by chapter or module label, in the order createListByChapter
    ''' needs. Within a group, the order here is the order of the rows in the list box. Many files
    ''' also appear in loadByModule, but at different slots.
    ''' </summary>
    Sub loadByChapter()
        Dim mcount As Integer
        ' As in loadByModule, mcount is advanced before each write. The groups below fill slots 1
        ' to 162 without gaps.
        mcount = 0
        ' "CH 1" takes slots 1 to 3, all PRD, so a "CH 1" list never sets Label2.
        mcount = mcount + 1
        chapnum(mcount) = "CH 1"
        exfile(mcount) = "example2.prd"
        exDescript(mcount) = "Example 2: Collins Title Insurance Productivity"
        exExt(mcount) = "PRD"

        mcount = mcount + 1
        chapnum(mcount) = "CH 1"
        exfile(mcount) = "SP1.1.prd"
        exDescript(mcount) = "Solv Prob 1.1: Modern Lumber Productivity Change"
        exExt(mcount) = "PRD"


        mcount = mcount + 1
        chapnum(mcount) = "CH 1"
        exfile(mcount) = "SP1.2.prd"
        exDescript(mcount) = "Solv Prob 1.2: Modern Lumber Multifactor Productivity"
        exExt(mcount) = "PRD"


        ' "CH 2" takes slots 4 and 5, both FAC.
        mcount = mcount + 1
        chapnum(mcount) = "CH 2"
        exfile(mcount) = "ExampleCh2Ex1.fac"
        exDescript(mcount) = "Example Ch2Ex1: National Architects - Rating Provider Selection Criteria"
        exExt(mcount) = "FAC"

        mcount = mcount + 1
        chapnum(mcount) = "CH 2"
        exfile(mcount) = "SP2.2.fac"
        exDescript(mcount) = "Solv Prob 2.2: DeHoratius Electronics - Factor Rating"
        exExt(mcount) = "FAC"

        ' "CH 3" takes slots 6 to 15, ten rows, with textFileStart 6.
        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "example2.pro"
        exDescript(mcount) = "Example 2: Milwaukee Paper - Activity on Node Graph"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "example3.pro"
        exDescript(mcount) = "Example 3: Milwaukee Paper - Activity on Arrow Graph"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "example4.5.6.7.pro"
        exDescript(mcount) = "Example 4.5.6.7: Milwaukee Paper Analysis"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "example8.9.10.11.pro"
        exDescript(mcount) = "Example 8.9.10.11: Milwaukee Paper 3 time Estimates (a,m,b) Analysis"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "example12.pro"
        exDescript(mcount) = "Example 12: Milwaukee Paper - Project Crashing"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "SP3.1.pro"
        exDescript(mcount) = "Solv Prob 3.1: Construct an AON Network"
        exExt(mcount) = "PRO"


        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "SP3.3.pro"
        exDescript(mcount) = "Solv Prob 3.3: Calcuulate Critical Path Given Mean and Variance of Activities"
        exExt(mcount) = "PRO"

        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "SP3.4.5.pro"
        exDescript(mcount) = "Solv Prob 3.4.5: Tom Harlow - Compute Expected Time and Variance for Activities"
        exExt(mcount) = "PRO"

        ' This STA entry inside "CH 3" makes createListByChapter show Label2 at slot 14. For
        ' createList on this data, it splits the PRO entries into slots 6 to 13 and slot 15.
        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "SP3.6.sta"
        exDescript(mcount) = "Solv Prob 3.6: Probability of Project Completion"
        exExt(mcount) = "STA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 3"
        exfile(mcount) = "SP3.7.pro"
        exDescript(mcount) = "Solv Prob 3.7: Project Crashing/Time-Cost Tradeoffs"
        exExt(mcount) = "PRO"

        ' "CH 4" takes slots 16 to 34, 19 rows, all FOR.
        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example1.for"
        exDescript(mcount) = "Example 1: Donna's Garden Supply - Moving Average"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example2.for"
        exDescript(mcount) = "Example 2: Donna's Garden Supply - Weighted Moving Average"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example3.for"
        exDescript(mcount) = "Example 3: Car Sales - Exponential Smoothing"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example4.alphaEquals10.for"
        exDescript(mcount) = "Example 4.alphaEquals10: Port of Baltimore MAD - Exponential Smoothing, alpha=.1"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example4.alphaEquals50.for"
        exDescript(mcount) = "Example 4.alphaEquals50: Port of Baltimore MAD - Exponential Smoothing, alpha=.5"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example5.6.for"
        exDescript(mcount) = "Example 5.6: MSE and MAPE: Port of Baltimore - Exponential Smoothing, alpha=.1; change for .5 "
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example7.for"
        exDescript(mcount) = "Example 7: Portland Pollution Control mfg - Trend-Adjusted Exponential Smooothing"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example8.for"
        exDescript(mcount) = "Example 8: NY Edison - Least Squares"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example9.for"
        exDescript(mcount) = "Example 9: Des Moines Distributor - Seasonal Indices"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example12.13.14.for"
        exDescript(mcount) = "Example 12.13.14: Nodel Construction Co - Linear Regression"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example15.for"
        exDescript(mcount) = "Example 15: Regression Projection for Nodel Construction"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "example16.for"
        exDescript(mcount) = "Example 16: Carlson's Bakery - Tracking Signal"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "SP4.1.for"
        exDescript(mcount) = "Solv Prob 4.1: Nevada VW Dealer - Exponential smoothing"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "SP4.2.for"
        exDescript(mcount) = "Solv Prob 4.2: Portland Pollution Control Mfg - Trend-Adjusted Exponential Smooothing Continued"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "SP4.3.for"
        exDescript(mcount) = "Solv Prob 4.3: Walgreens - Multiple Methods"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "SP4.4.for"
        exDescript(mcount) = "Solv Prob 4.4: Error Computations"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "SP4.5.for"
        exDescript(mcount) = "Solv Prob 4.5: Toronto Towers Room Registrations - Trend Equation"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "SP4.7.for"
        exDescript(mcount) = "Solv Prob 4.7: Haksever Sales vs Budget Regression"
        exExt(mcount) = "FOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 4"
        exfile(mcount) = "SP4.8.for"
        exDescript(mcount) = "Solv Prob 4.8: Haksever Sales Coefficient of Determination"
        exExt(mcount) = "FOR"

        ' "CH 5" takes slots 35 and 36. No group is labelled "CH 6"; the next plain chapter group
        ' is "CH 7".
        mcount = mcount + 1
        chapnum(mcount) = "CH 5"
        exfile(mcount) = "exampleCH5.3.dec"
        exDescript(mcount) = "Example CH5.3: Decision Tree Applied to Product Design"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        chapnum(mcount) = "CH 5"
        exfile(mcount) = "SP5.1.dec"
        exDescript(mcount) = "Solv Prob 5.1: King Electronics - Design Option Selection"
        exExt(mcount) = "DEC"

        ' "CH 7" takes slots 37 to 40, all BRE. "CH 7" and "CH 7s" are different strings, so
        ' neither list includes the other's entries.
        mcount = mcount + 1
        chapnum(mcount) = "CH 7"
        exfile(mcount) = "example7.1.bre"
        exDescript(mcount) = "Example 7.1: Kleber Enterprises Software Choice Crossover Chart"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        chapnum(mcount) = "CH 7"
        exfile(mcount) = "examples7.5.bre"
        exDescript(mcount) = "Example s7.5: Stephens, Inc - Break-even Analysis"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        chapnum(mcount) = "CH 7"
        exfile(mcount) = "examples7.6.bre"
        exDescript(mcount) = "Example s7.6: Le Bistro - Multiproduct break-even analysis"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        chapnum(mcount) = "CH 7"
        exfile(mcount) = "SP7.1.bre"
        exDescript(mcount) = "Solv Prob 7.1: Bagot Copy Shop - Machine Choice"
        exExt(mcount) = "BRE"

        ' "CH 8" takes slots 41 to 46, all LOC.
        mcount = mcount + 1
        chapnum(mcount) = "CH 8"
        exfile(mcount) = "example1.loc"
        exDescript(mcount) = "Example 1: Five Flags Factor Rating"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        chapnum(mcount) = "CH 8"
        exfile(mcount) = "example2.loc"
        exDescript(mcount) = "Example 2: European Ignitions Mfg, Cost-Volume Analysis"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        chapnum(mcount) = "CH 8"
        exfile(mcount) = "example3.loc"
        exDescript(mcount) = "Example 3: Quain's Discount Dept Store - Center of Gravity"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        chapnum(mcount) = "CH 8"
        exfile(mcount) = "SP8.1.loc"
        exDescript(mcount) = "Solv Prob 8.1: Washington DC Drug Treatment Clinic"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        chapnum(mcount) = "CH 8"
        exfile(mcount) = "SP8.2.loc"
        exDescript(mcount) = "Solv Prob 8.2: Kuo Foundry Location Decision"
        exExt(mcount) = "LOC"

        mcount = mcount + 1
        chapnum(mcount) = "CH 8"
        exfile(mcount) = "SP8.3.loc"
        exDescript(mcount) = "Solv Prob 8.3: Metropolis Public Library New Branch Location"
        exExt(mcount) = "LOC"

        ' "CH 9" takes slots 47 to 53 and mixes LAY, BAL and LEA. Label2 is set at slot 49.
        mcount = mcount + 1
        chapnum(mcount) = "CH 9"
        exfile(mcount) = "example1.Part1.lay"
        exDescript(mcount) = "Example 1.Part1: Walters Company Process Layout, Part 1, Layout Cost"
        exExt(mcount) = "LAY"

        mcount = mcount + 1
        chapnum(mcount) = "CH 9"
        exfile(mcount) = "example1.Part2.lay"
        exDescript(mcount) = "Example 1.Part2: Walters Company Process Layout, Part 2, Improved Layout"
        exExt(mcount) = "LAY"

        mcount = mcount + 1
        chapnum(mcount) = "CH 9"
        exfile(mcount) = "example2.3.4.5.bal"
        exDescript(mcount) = "Example 2.3.4.5: Boeing - Balancing the Assembly Line"
        exExt(mcount) = "BAL"

        mcount = mcount + 1
        chapnum(mcount) = "CH 9"
        exfile(mcount) = "exampleE1.lea"
        exDescript(mcount) = "Example E1: Neil Carver Dental Audit"
        exExt(mcount) = "LEA"


        ' SP9.1.Improved.lay is placed before SP9.1.lay, so in the "CH 9" list it is row 4 (slot
        ' 51) and SP9.1.lay is row 5 (slot 52).
        mcount = mcount + 1
        chapnum(mcount) = "CH 9"
        exfile(mcount) = "SP9.1.Improved.lay"

        exDescript(mcount) = "Solv Prob 9.1.Improved: Aero Maintenance Layout Improved"
        exExt(mcount) = "LAY"


        mcount = mcount + 1
        chapnum(mcount) = "CH 9"
        exfile(mcount) = "SP9.1.lay" 'chapter 9 – operations layout
        exDescript(mcount) = "Solv Prob 9.1: Aero Maintenance"
        exExt(mcount) = "LAY"

        mcount = mcount + 1
        chapnum(mcount) = "CH 9"
        exfile(mcount) = "SP9.2.bal"
        exDescript(mcount) = "Solv Prob 9.2: Assembly Line Balancing"
        exExt(mcount) = "BAL"

        ' "CH 10" takes slots 54 to 60, all WOR.
        mcount = mcount + 1
        chapnum(mcount) = "CH 10"
        exfile(mcount) = "example1.wor" 'chapter 10 – work measurement
        exDescript(mcount) = "Example 1: Red Lobster - Determining Normal and Standard Time"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 10"
        exfile(mcount) = "example2.wor"
        exDescript(mcount) = "Example 2: Mgt Sci Associates - Using Time Studies to Compute Standard Time"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 10"
        exfile(mcount) = "example3.wor"
        exDescript(mcount) = "Example 3: Walt Kimball Mfg., - Computing Sample Size"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 10"
        exfile(mcount) = "example5.wor"
        exDescript(mcount) = "Example 5: Michigan County Welfare Office"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 10"
        exfile(mcount) = "SP10.2.wor"
        exDescript(mcount) = "Solv Prob 10.2: Stopwatch Time Study"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 10"
        exfile(mcount) = "SP10.3.wor"
        exDescript(mcount) = "Solv Prob 10.3: Computation of Sample Size"
        exExt(mcount) = "WOR"

        mcount = mcount + 1
        chapnum(mcount) = "CH 10"
        exfile(mcount) = "SP10.4.wor"
        exDescript(mcount) = "Solv Prob 10.4: Amor Mfg. - Computation of Number of Observations"
        exExt(mcount) = "WOR"

        ' "CH 12" takes slots 61 to 83, 23 rows. There is no "CH 11" group; the supplier entries
        ' further down use "CH 11s".
        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example1.inv"
        exDescript(mcount) = "Example 1: Silicon Chips Inc. - ABC Analysis"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example3.4.5.inv"
        exDescript(mcount) = "Example 3.4.5: Sharp, Inc. - EOQ Model"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example6.inv"
        exDescript(mcount) = "Example 6: Sharp Inc., - EOQ is a Robust Model"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"
        exfile(mcount) = "example7.inv"
        exDescript(mcount) = "Example 7: iPhones Reorder Points"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example8.inv"
        exDescript(mcount) = "Example 8: Nathan Mfg Inc. - Production Order Quantity Model"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"
        exfile(mcount) = "example9.inv"
        exDescript(mcount) = "Example 9: Beehner Electronics - Quantity Discount Model"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example10.inv"
        exDescript(mcount) = "Example 10: Rivera Optical - Safety Stock With Discrete Demand and Constant Lead Time"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example11.inv"
        exDescript(mcount) = "Example 11: Memphis Regional - Safety Stock with Normal Demand"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example12.inv"
        exDescript(mcount) = "Example 12: Circuit Town Laptops ROP for Variable Demand and Constant Lead Time"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example13.inv"
        exDescript(mcount) = "Example 13: Circuit Town Digital Cameras ROP for Constant Demand and Variable Lead Time"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example14.inv"
        exDescript(mcount) = "Example 14: Circuit Town 9 Volt Batteries ROP for Variable Demand and Variable Lead Time"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example15.inv"
        exDescript(mcount) = "Example 15: Pat Morrow - Single Period Inventory"
        exExt(mcount) = "INV"

        ' example2Chapter16.inv is listed under "CH 12", while its counterpart exampleCH16.2.inv
        ' below is the one entry under "CH 16".
        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "example2Chapter16.inv"
        exDescript(mcount) = "Example 2Chapter16: Hobbs Bakery - Number of Kanbans"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP12.1.inv"
        exDescript(mcount) = "Solv Prob 12.1: Sam Whitfield ABC Analysis"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP12.2.inv"
        exDescript(mcount) = "Solv Prob 12.2: Fisher Computer Corp. - EOQ"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP12.3.inv"
        exDescript(mcount) = "Solv Prob 12.3: Meyers' Stationery Reorder Point"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP12.4.inv"
        exDescript(mcount) = "Solv Prob 12.4: Presby Inc. Production Quantity"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP12.5.inv"
        exDescript(mcount) = "Solv Prob 12.5: Whole Nature - New Supplier"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP12.6.inv"
        exDescript(mcount) = "Solv Prob 12.6: Kumar Inc. - Reorder Point"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP12.7.inv"
        exDescript(mcount) = "Solv Prob 12.7: Satterfield Corp - Safety Stock"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP12.8.inv"
        exDescript(mcount) = "Solv Prob 12.8: Sarah's Discount Emporium - ROP and Safety Stock"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP12.9.inv"
        exDescript(mcount) = "Solv Prob 12.9: Arnold Palmer Hospital - ROP"
        exExt(mcount) = "INV"

        mcount = mcount + 1
        chapnum(mcount) = "CH 12"

        exfile(mcount) = "SP16.1.inv"
        exDescript(mcount) = "Solv Prob 16.1: Krupp Refrigeration - Number of Kanbans"
        exExt(mcount) = "INV"

        ' "CH 13" takes slots 84 to 88, all AGG.
        mcount = mcount + 1
        chapnum(mcount) = "CH 13"
        exfile(mcount) = "example2.agg"
        exDescript(mcount) = "Example 2: Roofing Supplier - A Constant Workforce"
        exExt(mcount) = "AGG"

        mcount = mcount + 1
        chapnum(mcount) = "CH 13"
        exfile(mcount) = "example3.agg"
        exDescript(mcount) = "Example 3: Roofing Supplier - Subrcontract within Constant Workforce"
        exExt(mcount) = "AGG"

        mcount = mcount + 1
        chapnum(mcount) = "CH 13"
        exfile(mcount) = "example4.agg"
        exDescript(mcount) = "Example 4: Roofing Supplier - Hiring and Layoffs"
        exExt(mcount) = "AGG"

        mcount = mcount + 1
        chapnum(mcount) = "CH 13"
        exfile(mcount) = "example5.agg"
        exDescript(mcount) = "Example 5: Aggregate Planning with the Transportation Method"
        exExt(mcount) = "AGG"

        mcount = mcount + 1
        chapnum(mcount) = "CH 13"
        exfile(mcount) = "SP13.2.agg"
        exDescript(mcount) = "Solv Prob 13.2: Delaware Plant - The Transportation Method"
        exExt(mcount) = "AGG"

        ' "CH 14" takes slots 89 to 98, with MAT and LOT interleaved. On this data, createList
        ' with yext "MAT" lists only slot 89, because LOT at slot 90 ends the run.
        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "example1.2.mat"
        exDescript(mcount) = "Example 1.2: Speaker Kits, Inc. - Gross Requirements"
        exExt(mcount) = "MAT"

        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "example3.lot"
        exDescript(mcount) = "Example 3: Hip Replacements Inc., Lot for Lot"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "example3.mat"
        exDescript(mcount) = "Example 3: Speaker Kits, Inc. - Net Requirements Including Onhand Inventory"
        exExt(mcount) = "MAT"

        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "example4.lot"
        exDescript(mcount) = "Example 4: Speaker Kits, Inc. - Lot for Lot"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "example5.lot"
        exDescript(mcount) = "Example 5: Speaker Kits, Inc. -EOQ"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "example6.lot"
        exDescript(mcount) = "Example 6: Speaker Kits, Inc. -POQ"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "SP14.1.mat"
        exDescript(mcount) = "Solv Prob 14.1: MRP for Product Alpha"
        exExt(mcount) = "MAT"

        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "SP14.2.mat"
        exDescript(mcount) = "Solv Prob 14.2: MRP for Product Alpha with Onhand inventory"
        exExt(mcount) = "MAT"

        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "SP14.3.lot"
        exDescript(mcount) = "Solv Prob 14.3: Hip Replacements , Inc. - Lot for Lot"
        exExt(mcount) = "LOT"

        mcount = mcount + 1
        chapnum(mcount) = "CH 14"
        exfile(mcount) = "SP14.4.lot"
        exDescript(mcount) = "Solv Prob 14.4: Hip Replacements , Inc. - EOQ and POQ"
        exExt(mcount) = "LOT"

        ' "CH 15" takes slots 99 to 106. On this data, createList with yext "ASS" lists only slot
        ' 99; SP15.1.ass at slot 103 lies beyond the JOB entry that ends the run.
        mcount = mcount + 1
        chapnum(mcount) = "CH 15"
        exfile(mcount) = "example4.ass"
        exDescript(mcount) = "Example 4: First Printing - Assignment Method"
        exExt(mcount) = "ASS"

        mcount = mcount + 1
        chapnum(mcount) = "CH 15"
        exfile(mcount) = "example5.job"
        exDescript(mcount) = "Example 5: Mira Oberg Architects Priority Rules for Dispatching"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        chapnum(mcount) = "CH 15"
        exfile(mcount) = "example6.job"
        exDescript(mcount) = "Example 6: Zyco Medical Testing - Critical Ratio"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        chapnum(mcount) = "CH 15"
        exfile(mcount) = "example7.job"
        exDescript(mcount) = "Example 7: Two Machines: Johnson's Rule"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        chapnum(mcount) = "CH 15"
        exfile(mcount) = "SP15.1.ass"
        exDescript(mcount) = "Solv Prob 15.1: King Finance Corp - Assignment"
        exExt(mcount) = "ASS"

        mcount = mcount + 1
        chapnum(mcount) = "CH 15"
        exfile(mcount) = "SP15.2.job"
        exDescript(mcount) = "Solv Prob 15.2: Dallas Defense Contractor  - FCFS"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        chapnum(mcount) = "CH 15"
        exfile(mcount) = "SP15.3.job"
        exDescript(mcount) = "Solv Prob 15.3: Dallas Defense Contractor  - SPT"
        exExt(mcount) = "JOB"

        mcount = mcount + 1
        chapnum(mcount) = "CH 15"
        exfile(mcount) = "SP15.4.5.job"
        exDescript(mcount) = "Solv Prob 15.4.5: Two Machines: Johnson's Rule"
        exExt(mcount) = "JOB"

        ' "CH 16" is the single slot 107, so its list has one row, with textFileStart 107 and
        ' icount 1.
        mcount = mcount + 1
        chapnum(mcount) = "CH 16"
        exfile(mcount) = "exampleCH16.2.inv"
        exDescript(mcount) = "Example CH16.2: Hobbs Bakery - Number of Kanbans"
        exExt(mcount) = "INV"


        ' "CH 17" takes slots 108 to 112. The STA entry at slot 110 makes Label2 visible.
        mcount = mcount + 1
        chapnum(mcount) = "CH 17"
        exfile(mcount) = "example1.rel" 'chapter 17 reliability
        exDescript(mcount) = "Example 1: National Bank - Reliability in Series"
        exExt(mcount) = "REL"

        mcount = mcount + 1
        chapnum(mcount) = "CH 17"
        exfile(mcount) = "example3.rel"
        exDescript(mcount) = "Example 3: National Bank - Reliability with Backup"
        exExt(mcount) = "REL"

        mcount = mcount + 1
        chapnum(mcount) = "CH 17"
        exfile(mcount) = "example17.5.sta" 'chapter 17 reliability
        exDescript(mcount) = "Example 17.5: Comparing Maintenance Options"
        exExt(mcount) = "STA"


        mcount = mcount + 1
        chapnum(mcount) = "CH 17"
        exfile(mcount) = "SP17.1.rel"
        exDescript(mcount) = "Solv Prob 17.1: Sullivan Wrist Calculator - Reliability in Series"
        exExt(mcount) = "REL"

        mcount = mcount + 1
        chapnum(mcount) = "CH 17"
        exfile(mcount) = "SP17.2.rel"
        exDescript(mcount) = "Solv Prob 17.2: Sullivan Wrist Calculator - Reliability in Series with Backups"
        exExt(mcount) = "REL"


        ' "CH 11s" takes slots 113 to 115, after "CH 17". Group order does not matter to
        ' createListByChapter, as long as each group stays in consecutive slots.
        mcount = mcount + 1
        chapnum(mcount) = "CH 11s" 'strategic supplier selection
        exfile(mcount) = "ExampleS11.1.dec"
        exDescript(mcount) = "Example S11.1: Number of suppliers"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        chapnum(mcount) = "CH 11s"
        exfile(mcount) = "exampleS11.3.fac"
        exDescript(mcount) = "Example S11.3: Creative Toys"
        exExt(mcount) = "FAC"


        mcount = mcount + 1
        chapnum(mcount) = "CH 11s"
        exfile(mcount) = "SPS11.3.fac"
        exDescript(mcount) = "Solv Prob S11.3: Office Supply Center - Supplier Choice"
        exExt(mcount) = "FAC"

        ' "CH 6s" takes slots 116 to 127, all QUA.
        mcount = mcount + 1
        chapnum(mcount) = "CH 6s" 'quality control supplemental
        exfile(mcount) = "ExampleS1.qua"
        exDescript(mcount) = "Example S1: Oat Flakes - Control Limits Using Mean and Standard Deviation"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "ExampleS2.qua"
        exDescript(mcount) = "Example S2: Super Cola - Control Limits using Mean and Range"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "ExampleS3.qua"
        exDescript(mcount) = "Example S3: Ned Fairly - Setting Range Limits (Raw Data used)"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "ExampleS4.qua"
        exDescript(mcount) = "Example S4: Mosier Data Systems - Control Limits for Percent Defective"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "ExampleS5.qua"
        exDescript(mcount) = "Example S5: Red Top Cab - Control Limits for Number of Defects"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "ExampleS6.qua"
        exDescript(mcount) = "Example S6: GE Insurance - Process Capability"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "ExampleS7.qua"
        exDescript(mcount) = "Example S7: Process Capability Index"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "SP6.1.qua"
        exDescript(mcount) = "Solv Prob 6.1: Control Limit Computation using Mean and Range Specifications"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "SP6.2.qua"
        exDescript(mcount) = "Solv Prob 6.2: Control Limit Computation using Mean and Range Data"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "SP6.3.qua"
        exDescript(mcount) = "Solv Prob 6.3: Allied Distributors - Control Limits for Percent Defective"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "SP6.4.qua"
        exDescript(mcount) = "Solv Prob 6.4: Ettlie Engineering - Computation of Capability Index"
        exExt(mcount) = "QUA"

        mcount = mcount + 1
        chapnum(mcount) = "CH 6s"
        exfile(mcount) = "SP6.5.qua"
        exDescript(mcount) = "Solv Prob 6.5: American South Airlines - c chart"
        exExt(mcount) = "QUA"

        ' "CH 7s" takes slots 128 to 133 and mixes DEC, CAP and BRE, so Label2 is shown from slot
        ' 129.
        mcount = mcount + 1
        chapnum(mcount) = "CH 7s"
        exfile(mcount) = "exampleS7.8.dec"
        exDescript(mcount) = "Example S7.8: Southern Hospital Capacity Expansion"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        chapnum(mcount) = "CH 7s"
        exfile(mcount) = "exampleS7.9.cap"
        exDescript(mcount) = "Example S7.9: River Road Medical - Net Present Value"
        exExt(mcount) = "CAP"

        mcount = mcount + 1
        chapnum(mcount) = "CH 7s"
        exfile(mcount) = "SPS7.2.bre"
        exDescript(mcount) = "Solv Prob S7.2: Lou Brenner - Breakeven Points"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        chapnum(mcount) = "CH 7s"
        exfile(mcount) = "SPS7.3.bre"
        exDescript(mcount) = "Solv Prob S7.3: Dinner Theater - Multiproduct Break-even Analysis"
        exExt(mcount) = "BRE"

        mcount = mcount + 1
        chapnum(mcount) = "CH 7s"
        exfile(mcount) = "SPS7.4.MachineA.cap" 'Bagot Copy Shop – Machine Choice
        exDescript(mcount) = "Solv Prob S7.4.MachineA: Machine Choice - Present Value Machine A"
        exExt(mcount) = "CAP"

        mcount = mcount + 1
        chapnum(mcount) = "CH 7s"
        exfile(mcount) = "SPS7.4.MachineB.cap" 'Bagot Copy Shop – Machine Choice
        exDescript(mcount) = "Solv Prob S7.4.MachineB: Machine Choice - Present Value Machine B"
        exExt(mcount) = "CAP"

        ' "MOD A" takes slots 134 to 139, all DEC. The lower-case comparison in
        ' createListByChapter also matches "mod a".
        mcount = mcount + 1
        chapnum(mcount) = "MOD A" 'applied decision analysis
        exfile(mcount) = "exampleA1.A6.dec"
        exDescript(mcount) = "Example A1.A6: Getz Decision Tree"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        chapnum(mcount) = "MOD A"
        exfile(mcount) = "exampleA2.A3.A4.A5.dec"
        exDescript(mcount) = "Example A2.A3.A4.A5: Getz Product - Decision Table"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        chapnum(mcount) = "MOD A"
        exfile(mcount) = "exampleA7.dec"
        exDescript(mcount) = "Example A7: Getz Products Sequential Decision Tree"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        chapnum(mcount) = "MOD A"
        exfile(mcount) = "SPA.1.dec"
        exDescript(mcount) = "Solv Prob A.1: Dress Shop Decision Table"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        chapnum(mcount) = "MOD A"
        exfile(mcount) = "SPA.2.dec"
        exDescript(mcount) = "Solv Prob A.2: Amer's Ski Shop"
        exExt(mcount) = "DEC"

        mcount = mcount + 1
        chapnum(mcount) = "MOD A"
        exfile(mcount) = "SPA.3.dec"
        exDescript(mcount) = "Solv Prob A.3: Supermarket Decision Tree (without costs or profits)"
        exExt(mcount) = "DEC"


        ' "MOD B" takes slots 140 to 148. The MIX entry at slot 145 makes Label2 visible.
        mcount = mcount + 1
        chapnum(mcount) = "MOD B" 'linear programming with spreadsheet supplemental
        exfile(mcount) = "exampleB0.lin"
        exDescript(mcount) = "Example B0: Glickman Electronics"
        exExt(mcount) = "LIN"


        mcount = mcount + 1
        chapnum(mcount) = "MOD B"
        exfile(mcount) = "exampleB1.lin"
        exDescript(mcount) = "Example B1: Cohen Chenicals - Minimization"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        chapnum(mcount) = "MOD B"
        exfile(mcount) = "ExampleB2.lin"
        exDescript(mcount) = "Example B2: Failsafe Electronics Production Mix"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        chapnum(mcount) = "MOD B"
        exfile(mcount) = "exampleB3.lin"
        exDescript(mcount) = "Example B3: Feed N Ship Diet Problem"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        chapnum(mcount) = "MOD B"
        exfile(mcount) = "exampleB4.lin"
        exDescript(mcount) = "Example B4: Mexico City Bank - Scheduling Bank Tellers"
        exExt(mcount) = "LIN"


        mcount = mcount + 1
        chapnum(mcount) = "MOD B"
        exfile(mcount) = "exampleB5.mix"
        exDescript(mcount) = "Example B5: Sitka Mfg. Plant Location"
        exExt(mcount) = "MIX"

        mcount = mcount + 1
        chapnum(mcount) = "MOD B"
        exfile(mcount) = "SPB.1.lin"
        exDescript(mcount) = "Solv Prob B.1: Smith's Clothing Product Mix"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        chapnum(mcount) = "MOD B"
        exfile(mcount) = "SPB.2.lin"
        exDescript(mcount) = "Solv Prob B.2: Dale Pruitt Wholesale"
        exExt(mcount) = "LIN"

        mcount = mcount + 1
        chapnum(mcount) = "MOD B"
        exfile(mcount) = "SPB.3.lin"
        exDescript(mcount) = "Solv Prob B.3: Holiday Meal Feed Mix"
        exExt(mcount) = "LIN"


        ' "MOD C" takes slots 149 and 150, both TRA.
        mcount = mcount + 1
        chapnum(mcount) = "MOD C"
        exfile(mcount) = "exampleC1.C2.C3.tra"
        exDescript(mcount) = "Example C1.C2.C3: Arizona Plumbing - Northwest Corner Method"
        exExt(mcount) = "TRA"

        mcount = mcount + 1
        chapnum(mcount) = "MOD C"
        exfile(mcount) = "SPC.1NewOrleans.tra"
        exDescript(mcount) = "Solv Prob C.1NewOrleans: Williams Auto Top Carriers - using New Orleans"
        exExt(mcount) = "TRA"

        ' "MOD D" takes slots 151 to 159, all WAI.
        mcount = mcount + 1
        chapnum(mcount) = "MOD D"
        exfile(mcount) = "exampleD1.D2.wai"
        exDescript(mcount) = "Example D1.D2: Golden Muffler - Single Server Queue"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        chapnum(mcount) = "MOD D"
        exfile(mcount) = "exampleD3.wai"
        exDescript(mcount) = "Example D3: Golden Muffler - Multiple-Server Queue"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        chapnum(mcount) = "MOD D"
        exfile(mcount) = "exampleD4.wai"
        exDescript(mcount) = "Example D4: Alaska National Bank - Multiple-Server Analysis"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        chapnum(mcount) = "MOD D"
        exfile(mcount) = "exampleD5.wai"
        exDescript(mcount) = "Example D5: Inman Recycling - Constant-Service Time"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        chapnum(mcount) = "MOD D"
        exfile(mcount) = "exampleD7.wai"
        exDescript(mcount) = "Example D7: Dept of Energy Finite Population Model"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        chapnum(mcount) = "MOD D"
        exfile(mcount) = "spD1.wai"
        exDescript(mcount) = "Solv Prob D1: Das Brick Distibutors"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        chapnum(mcount) = "MOD D"
        exfile(mcount) = "spD2.wai"
        exDescript(mcount) = "Solv Prob D2: Das Brick Distibutors with Costs"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        chapnum(mcount) = "MOD D"
        exfile(mcount) = "spD3.wai"
        exDescript(mcount) = "Solv Prob D3: Das Brick - Multiple Platforms/Servers"
        exExt(mcount) = "WAI"

        mcount = mcount + 1
        chapnum(mcount) = "MOD D"
        exfile(mcount) = "spD4.wai"
        exDescript(mcount) = "Solv Prob D4: Mount Sinai Surgery - Finite Population"
        exExt(mcount) = "WAI"

        ' "MOD E" takes slots 160 to 162. exampleE1.lea is filed under "CH 9", so a "MOD E" list
        ' has three rows. Slot 162 is the last one written, and slots 163 to 200 are left
        ' untouched.
        mcount = mcount + 1
        chapnum(mcount) = "MOD E"
        exfile(mcount) = "exampleE2.E3.lea"
        exDescript(mcount) = "Example E2.E3: Great Lakes, Inc."
        exExt(mcount) = "LEA"

        mcount = mcount + 1
        chapnum(mcount) = "MOD E"
        exfile(mcount) = "exampleE4.lea"
        exDescript(mcount) = "Example E4: Great Lakes - Revised Estimate"
        exExt(mcount) = "LEA"

        mcount = mcount + 1
        chapnum(mcount) = "MOD E"
        exfile(mcount) = "exampleE5.lea"
        exDescript(mcount) = "Example E5: Boeing - Computing the Learning Curve Rate"
        exExt(mcount) = "LEA"

    End Sub

    ''' <summary>
    ''' Load runs once per instance, before the form is first displayed. Because createListByChapter
    ''' calls Show before it scans, the arrays are already filled when that scan starts.
    ''' </summary>
    Private Sub frmTextExamples_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the by-chapter data is loaded here. createList, which scans by extension, still
        ' runs against this chapter-ordered data unless loadByModule is called first.
        loadByChapter()  'loads the textbook examples array but doesn't put them in the listbox
    End Sub

    ''' <summary>
    ''' This also handles ExamplesList.DoubleClick, so double-clicking a row opens it without
    ''' pressing the button.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, ExamplesList.DoubleClick
        Dim fname As String
        ' index is an array slot, not a list row; it is valid only while the list still matches
        ' the scan that set textFileStart.
        Dim index As Integer
        ' A double-click on empty space, or a click with no row chosen, leaves SelectedIndex at -1
        ' and does nothing.
        If ExamplesList.SelectedIndex < 0 Then Exit Sub 'nothing selected
        ' A list row maps back to its array slot by adding the slot of the first listed entry. For
        ' example, with loadByChapter data and "CH 3", textFileStart is 6, so row 2 gives slot 8,
        ' "example4.5.6.7.pro". This only holds while every listed entry sits in one unbroken run
        ' of slots.
        index = ExamplesList.SelectedIndex + textFileStart

        ' appPath is joined to the folder name as it stands, so it has to end with a path
        ' separator.
        fname = appPath & "DraviroExamples\" & exfile(index)
        ' The full path goes to results.handleFiles32 with -999. If that call throws, the Close
        ' below does not run and the form stays open.
        results.handleFiles32(fname, -999)
        ' The dialog closes once the file has been handed to the results window.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Button2 closes the form without reading the selection or opening any file.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' This name is relative, so it resolves against the process's current working directory.
        ' The document opens with whatever program the shell associates with .pdf, and
        ' Process.Start throws if the file or an associated program is missing.
        System.Diagnostics.Process.Start("ExamplesHelp.pdf")
    End Sub

    Private Sub frmTextExamples_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

    End Sub

    ''' <summary>
    ''' As with the GotFocus handler, a yext that matches no entry makes this click show the
    ''' no-examples message and close the form.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Button4 starts hidden in the designer. When shown, it rebuilds the list by extension,
        ' the same as the GotFocus handler.
        createList()
    End Sub
End Class
