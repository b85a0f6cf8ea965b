' Sets number precision for the current module type, builds a sorted list of data files for
' next-file browsing, re-lays out the open child windows after a resize, and handles a pick from
' the submodel menu. A submodel pick turns the menu index into an internal submodel number through
' a chain of remaps that depend on yext, booknumber and the Render and Eldavex flags, and each
' remap sees the result of the one before. It then shows the Create dialog modally and loads data
' only if icreate is True afterwards.
Option Strict Off
Option Explicit On
Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts from 2 places and raises the count for some module types, then applies it through
    ''' setMaxDecimal, so yext must already be set. For example, "FOR" gives 3, and a type with no
    ''' case, such as "LOC", keeps 2.
    ''' </summary>
    Public Sub setModuleDecimal()
        maxDecimal = 2
        Select Case yext
            Case "REL"
                maxDecimal = 6
            Case "FOR"
                maxDecimal = 3
            Case "LEA", "MAR", "PRD", "QUA", "STA"
                maxDecimal = 4
        End Select
        setMaxDecimal()
    End Sub

    Private Sub set_nextFile()
        Dim i, j As Object
        Dim jjj As String

        ' Names are stored from index 1, because filenumber is incremented before each store, so
        ' entry 0 stays empty.
        ReDim filenames(1000)
        ' Any runtime error ends the scan silently. More than 1000 matching files end the scan
        ' at 1000, and the list keeps what was collected so far.
        On Error GoTo errHandler
        filenumber = 0
        Me.PreviousTSB.Enabled = False
        ' Adds a backslash only when fileLocation lacks one, so the pattern has exactly one
        ' separator before "*.".
        ' Files are saved with the extension in lower case, which Mono's Dir matches by case.
        If rightx(fileLocation, 1) = "\" Then
            jjj = Dir(fileLocation & "*." & LCase(yext), FileAttribute.Normal)
        Else
            jjj = Dir(fileLocation & "\*." & LCase(yext), FileAttribute.Normal)
        End If
        ' Dir() with no arguments returns the next match for the last pattern, and an empty string
        ' ends the list.
        While jjj <> "" And filenumber < UBound(filenames)
            filenumber = filenumber + 1
            filenames(filenumber) = jjj
            jjj = Dir()
        End While
        number_of_files = filenumber
        ' Compares every ordered pair and swaps when entry i sorts before entry j, without regard
        ' to case, which leaves the list ascending. For example, {"b","A"} is unchanged at i=1,
        ' j=2 and swapped at i=2, j=1, giving {"A","b"}. The cost grows with the square of the
        ' file count.
        For i = 1 To filenumber
            For j = 1 To filenumber
                If UCase(filenames(i)) < UCase(filenames(j)) Then
                    jjj = filenames(i)
                    filenames(i) = filenames(j)
                    filenames(j) = jjj
                End If
            Next j
        Next i

        ' Resets the cursor so the first next-file click loads filenames(1), which the tooltip
        ' names. Previous was disabled earlier because browsing starts at the front.
        filenumber = 0
        If number_of_files > 0 Then
            Me.NextFileTSB.ToolTipText = "Load " & filenames(filenumber + 1)
        Else
            Me.NextFileTSB.Enabled = False
        End If


' Both normal flow and errors reach this label, so an error leaves the list and buttons as far as
' they had been set.
errHandler:

    End Sub
    ''' <summary>
    ''' ResizeEnd fires once when the user finishes a drag, so the layout is rebuilt once rather
    ''' than on each size step.
    ''' </summary>
    Private Sub results_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        resizeResults()
    End Sub

    Public Sub resizeResults()
        Dim pppp As Integer

        If frmDecTree.Visible Then
            frmDecTree.WindowState = Windows.Forms.FormWindowState.Maximized
        End If
        If dataform.Visible Then
            pppp = totalWidthss(dataform.Problem, 1)
        End If
        If output1.Visible Then
        End If
        If graphout.Visible Then
            ' startPaint is True only while graphsetup runs.
            startPaint = True
            graphout.graphsetup()
            startPaint = False
        End If
        ' temp is the distance from Frame1's left edge to the form's right edge. For example,
        ' Width 800 and Left 200 give 600, so Frame1 becomes 1200 wide and AnnotationText 570. The
        ' annotation width is set even when temp is not positive.
        Dim temp As Object = (Me.Width - Frame1.Left)
        If temp > 0 Then Frame1.Width = temp * 2
        AnnotationText.Width = temp * 0.95
        setFramesSizePosition()
        output1.Problem.ScrollBars = ScrollBars.Both


    End Sub

    Private Sub handleSubs32(ByVal Index As Integer, ByVal mName As String)
        Dim i, j As Integer
        Dim k As Object
        Dim nm, oldText As String
        Dim len_k As Object

        ' The selection is dropped before any state changes when handleFiles32 leaves k at 0.
        k = 25
        handleFiles32("", k)
        If k = 0 Then Exit Sub
        For Each nname In TreeView1.Nodes
            nname.forecolor = Color.Black
        Next nname

        Application.DoEvents()
        ' Collapses each top-level node, turns the child whose text equals mName red and expands
        ' its parent, so only the branch with the chosen submodel stays open.
        For Each nname In TreeView1.Nodes
            i = nname.getnodecount(True)
            nname.forecolor = Color.Black
            nname.collapse()
            For j = 0 To i - 1
                If (nname.nodes.item(j)).text = mName Then
                    nname.nodes.item(j).forecolor = Color.Red
                    nname.expand()
                Else
                    nname.nodes.item(j).forecolor = Color.Black
                End If
            Next
        Next nname
        submodel = Index
        ' Rotates the book-2 quality indices: 1 to 4 become 4 to 7, and 5 to 7 become 1 to 3. For
        ' example, 5 becomes 1.
        If yext = "QUA" And booknumber = 2 Then
            Select Case submodel
                Case 1
                    submodel = 4
                Case 2
                    submodel = 5
                Case 3
                    submodel = 6
                Case 4
                    submodel = 7
                Case 5
                    submodel = 1
                Case 6
                    submodel = 2
                Case 7
                    submodel = 3
            End Select
        End If
        ' The Render and Eldavex remaps run in sequence, after the book-2 QUA rotation. Each one
        ' sees the submodel left by the earlier steps.
        If Render Then
            Select Case yext
                Case "LOC"
                    If submodel = 2 Then
                        submodel = 3
                    ElseIf submodel = 3 Then
                        submodel = 4
                    End If
                Case "WAI"
                    If submodel = 3 Then
                        submodel = 5
                    End If
                    If submodel = 4 Then
                        submodel = 9
                    End If
                Case "INV"
                    If submodel = 3 Then
                        ' Indices 3 to 9 each move up by 2. The ElseIf chain keeps a value from
                        ' being shifted twice.
                        submodel = 5
                    ElseIf submodel = 4 Then
                        submodel = 6
                    ElseIf submodel = 5 Then
                        submodel = 7
                    ElseIf submodel = 6 Then
                        submodel = 8
                    ElseIf submodel = 7 Then
                        submodel = 9
                    ElseIf submodel = 8 Then
                        submodel = 10
                    ElseIf submodel = 9 Then
                        submodel = 11
                    End If
            End Select
        End If
        If Eldavex Then
            Select Case yext
                Case "WAI"
                    If submodel = 6 Then
                        submodel = 9
                    End If
                Case "LOC"
                    If submodel = 2 Then
                        submodel = 3

                    ElseIf submodel = 3 Then
                        submodel = 4

                    End If
                Case "INV"
                    If submodel = 3 Then
                        submodel = 5
                    ElseIf submodel = 4 Then
                        submodel = 6
                    ElseIf submodel = 5 Then
                        submodel = 7
                    ElseIf submodel = 6 Then
                        submodel = 8
                    ElseIf submodel = 7 Then
                        submodel = 9
                    ElseIf submodel = 8 Then
                        submodel = 10
                    ElseIf submodel = 9 Then
                        submodel = 11
                    End If
                Case "DEC"
                    If submodel = 2 Then
                        submodel = 3
                    ElseIf submodel = 3 Then
                        submodel = 5
                    End If
                ' Names starting with "Acc" only move 2 to 3, and all others shift by 3. With the
                ' book-2 rotation, index 1 becomes 4, then 7.
                Case "QUA"
                    If leftx(modname, 3) = "Acc" Then
                        If submodel = 2 Then
                            submodel = 3
                        End If
                    Else
                        submodel = submodel + 3
                    End If
                Case "AGG"

                    ' Every AGG pick maps to submodel 2, whatever the menu index.
                    submodel = 2
            End Select
        End If
        ' This runs after the Eldavex DEC remap, so it shifts the already remapped value. For
        ' example, 3 becomes 5, then 6.
        If yext = "DEC" And booknumber <> 5 And submodel >= 2 Then
            submodel = submodel + 1
        End If

        ' icreate is cleared so that only the dialog can set it. Afterwards, True loads the data
        ' and False puts back the title saved in oldText.
        icreate = False
        oldText = Me.Text

        statBar1Caption = Me.Text

        nm = submenu(Index)

        len_k = Len(nm)
        ' Drops a leading "&" accelerator marker. For example, "&Linear" has length 7, and the
        ' last 6 characters give "Linear".
        If leftx(nm, 1) = "&" Then
            nm = rightx(nm, len_k - 1)
        End If
        ' When the solve button is hidden, the end-solve action runs before the dialog opens.
        If Not solveTSB.Visible Then
            handleFiles32("id_endsolve", 0)
        End If
        call_create = True

        checkFrmDecTree()


        ' The dialog is shown modally with its OK and cancel-title buttons hidden.
        Create.btnOK.Visible = False
        Create.btnCancelTitle.Visible = False
        Create.ShowDialog()

        If icreate Then
            setupdata(1)
            statBar1Caption = Me.Text
        Else
            Me.Text = oldText
        End If
    End Sub
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
