' Builds an indented bill-of-materials tree in the BOM TreeView from the shared DrawDeclIOV5 item
' table, and handles a few toolbar and menu clicks on the results form. buildTree2 reads the table
' rows from top to bottom, using each row's level in column 1 to decide where its node goes. Level
' 0 rows hang under a single root, and level 1, 2 and 3 rows nest under the latest row one level
' up. Captions come from the item name, its quantity per parent and lead time, or a description
' looked up in krmItemDes by the name's first letter. The tree is cleared and rebuilt on each
' call, then fully expanded and shown.
Partial Public Class results
    Inherits System.Windows.Forms.Form


    Public Sub buildTree2(ByVal iType)

        ' On Error Resume Next makes a failing statement, such as a bad array index, get skipped,
        ' and the build carries on with the next statement.
        On Error Resume Next
        Dim TheLevel0 As New TreeNode()
        Dim TheLevel1 As TreeNode
        Dim TheLevel2 As TreeNode
        Dim TheLevel3 As TreeNode
        Dim TheLevel4 As TreeNode
        Dim errShown As Boolean
        Dim Err0 As Boolean = True
        Dim treeNode1 As String
        ErrorBOM = False
        ' Setting the argument to 0 before it is tested means the Find branch is not taken, so
        ' every call clears and rebuilds the whole tree.
        iType = 0
        If iType > 0 Then
            Dim treeNode() As TreeNode = BOM.Nodes.Find("b", True)
            BOM.SelectedNode = treeNode(0)
        Else
            If iType = 0 Then
                BOM.Nodes.Clear()
            End If
            'add root
            TheLevel0 = New TreeNode()
            ' The root caption names the format of the child captions, except in Krajewski mode,
            ' where it is just "Item".
            If DrawDeclIOV5.Krajewski = False And Err0 = True Then
                TheLevel0.Name = "node0"
                TheLevel0.Text = "item(# per parent)/lead time"
            Else
                TheLevel0.Name = "node0"
                TheLevel0.Text = "Item"
            End If
            If iType = 0 Then BOM.Nodes.Add(TheLevel0)

            ' j1 holds the last table row already placed in the tree, and each loop reads the row
            ' after it, so rows are used in order and each is placed at most once.
            Dim j1, j2 As Integer
            j1 = 0
            j2 = 1

            Dim j8 As Integer
            ' The For counter only limits the number of passes. Whenever j1 is below nrows, the
            ' row handled is reset to j1+1, so rows already used by the nested loops are not
            ' visited again.
            For j8 = j2 To DrawDeclIOV5.nrows
                If j1 < DrawDeclIOV5.nrows Then
                    j8 = j1 + 1
                End If
                bomNodes(j8) = TheLevel0
                ' Only a level 0 row starts a new top-level branch under the root.
                If DrawDeclIOV5.a(j8, 1) = 0 Then
                    If Err0 = True Then
                        ' The caption is name(quantity per parent)/lead time. For example, item B
                        ' with a(j8,3)=2 and a(j8,2)=1 gives "B(2)/1". Trim removes the leading
                        ' space that Str adds to non-negative numbers.
                        treeNode1 = DrawDeclIOV5.yrname(j8) & "(" & Trim(Str(DrawDeclIOV5.a(j8, 3))) & ")/" & Trim(Str(DrawDeclIOV5.a(j8, 2)))
                        If DrawDeclIOV5.Krajewski = True Then treeNode1 = DrawDeclIOV5.yrname(j8)
                        ' Maps the first letter of the name to an index, so "A" (code 65) gives 1
                        ' and "C" gives 3. A non-empty description at that index replaces the
                        ' caption with "name - description" in either mode.
                        Dim itmx6 As Integer = Asc(DrawDeclIOV5.yrname(j8)) - 64
                        If DrawDeclIOV5.krmItemDes(itmx6) <> "" Then
                            treeNode1 = DrawDeclIOV5.yrname(j8) & " - " & DrawDeclIOV5.krmItemDes(itmx6)
                        End If
                    Else
                        treeNode1 = DrawDeclIOV5.yrname(j8)
                        If DrawDeclIOV5.Krajewski = True Then treeNode1 = DrawDeclIOV5.yrname(j8)

                        Dim itmx6 As Integer = Asc(DrawDeclIOV5.yrname(j8)) - 64
                        If DrawDeclIOV5.krmItemDes(itmx6) <> "" Then
                            treeNode1 = DrawDeclIOV5.yrname(j8) & " - " & DrawDeclIOV5.krmItemDes(itmx6)
                        End If
                    End If

                    'TheLevel1
                    TheLevel1 = New TreeNode()

                    ' Node names are "node" plus the row number, such as "node5", so they are
                    ' unique per row and the later lookups by name reach the right parent.
                    TheLevel1.Name = "node" & Trim(Str(j8))
                    TheLevel1.Text = treeNode1
                    BOM.Nodes("node0").Nodes.Add(TheLevel1)

                    ' Marks this row as used so the level 1 loop starts at the next row.
                    j1 = j8



                    Dim j3 As Integer
                    ' Gathers the level 1 children of the current level 0 item. A level 0 row ends
                    ' the branch without being used, so the outer loop picks it up next. A row at
                    ' level 2 or deeper that arrives here without a level 1 parent is marked used
                    ' but not added to the tree.
                    For j3 = j8 + 1 To DrawDeclIOV5.nrows
                        j3 = j1 + 1
                        If DrawDeclIOV5.a(j3, 1) = 0 Then
                            Exit For
                        ElseIf DrawDeclIOV5.a(j3, 1) <> 1 Then
                            j1 = j3
                        Else
                            If Err0 Then
                                treeNode1 = DrawDeclIOV5.yrname(j3) & "(" & Trim(Str(DrawDeclIOV5.a(j3, 3))) & ")/" & Trim(Str(DrawDeclIOV5.a(j3, 2)))
                                If DrawDeclIOV5.Krajewski = True Then treeNode1 = DrawDeclIOV5.yrname(j3)
                                Dim itmx6 As Integer = Asc(DrawDeclIOV5.yrname(j3)) - 64
                                If DrawDeclIOV5.krmItemDes(itmx6) <> "" Then
                                    treeNode1 = DrawDeclIOV5.yrname(j3) & " - " & DrawDeclIOV5.krmItemDes(itmx6)
                                End If
                            Else
                                treeNode1 = DrawDeclIOV5.yrname(j3)
                                If DrawDeclIOV5.Krajewski = True Then treeNode1 = DrawDeclIOV5.yrname(j8)

                                Dim itmx6 As Integer = Asc(DrawDeclIOV5.yrname(j3)) - 64
                                If DrawDeclIOV5.krmItemDes(itmx6) <> "" Then
                                    treeNode1 = DrawDeclIOV5.yrname(j3) & " - " & DrawDeclIOV5.krmItemDes(itmx6)
                                End If
                            End If
                            'TheLevel2
                            TheLevel2 = New TreeNode()

                            TheLevel2.Name = "node" & Trim(Str(j3))
                            TheLevel2.Text = treeNode1
                            ' Finds the parent by walking names from the root to the current level
                            ' 1 node. This relies on node names being unique.
                            BOM.Nodes("node0").Nodes(TheLevel1.Name).Nodes.Add(TheLevel2)
                            j1 = j3


                            Dim j4 As Integer
                            ' Gathers level 2 rows under the current level 1 node. The first row
                            ' at another level stops the loop and leaves j1 unchanged. The level 1
                            ' loop then rereads that row and treats it as a sibling, a new
                            ' top-level item or a stray deeper row.
                            For j4 = j3 + 1 To DrawDeclIOV5.nrows
                                'must be "next" = further down in table
                                j4 = j1 + 1
                                If DrawDeclIOV5.a(j4, 1) <> 2 Then
                                    Exit For
                                Else
                                    If Err0 = True Then
                                        treeNode1 = DrawDeclIOV5.yrname(j4) & "(" & Trim(Str(DrawDeclIOV5.a(j4, 3))) & ")/" & Trim(Str(DrawDeclIOV5.a(j4, 2)))
                                        If DrawDeclIOV5.Krajewski = True Then treeNode1 = DrawDeclIOV5.yrname(j4)
                                        Dim itmx6 As Integer = Asc(DrawDeclIOV5.yrname(j4)) - 64
                                        If DrawDeclIOV5.krmItemDes(itmx6) <> "" Then
                                            treeNode1 = DrawDeclIOV5.yrname(j4) & " - " & DrawDeclIOV5.krmItemDes(itmx6)
                                        End If
                                    Else
                                        treeNode1 = DrawDeclIOV5.yrname(j4)
                                        If DrawDeclIOV5.Krajewski = True Then treeNode1 = DrawDeclIOV5.yrname(j4)
                                        Dim itmx6 As Integer = Asc(DrawDeclIOV5.yrname(j4)) - 64
                                        If DrawDeclIOV5.krmItemDes(itmx6) <> "" Then
                                            treeNode1 = DrawDeclIOV5.yrname(j4) & " - " & DrawDeclIOV5.krmItemDes(itmx6)
                                        End If
                                    End If
                                    'TheLevel3
                                    TheLevel3 = New TreeNode()

                                    TheLevel3.Name = "node" & Trim(Str(j4))
                                    TheLevel3.Text = treeNode1
                                    BOM.Nodes("node0").Nodes(TheLevel1.Name).Nodes(TheLevel2.Name).Nodes.Add(TheLevel3)

                                    j1 = j4


                                    Dim j5 As Integer
                                    ' Works the same way for level 3 rows under the current level
                                    ' 2 node. A level 4 or deeper row has no loop of its own, so
                                    ' it falls back to the level 1 loop, which marks it used
                                    ' without adding a node.
                                    For j5 = j4 + 1 To DrawDeclIOV5.nrows
                                        'must be "next" = further down in table
                                        j5 = j1 + 1
                                        If DrawDeclIOV5.a(j5, 1) <> 3 Then
                                            Exit For
                                        Else
                                            If Err0 = True Then
                                                treeNode1 = DrawDeclIOV5.yrname(j5) & "(" & Trim(Str(DrawDeclIOV5.a(j5, 3))) & ")/" & Trim(Str(DrawDeclIOV5.a(j5, 2)))
                                                If DrawDeclIOV5.Krajewski = True Then treeNode1 = DrawDeclIOV5.yrname(j5)
                                                Dim itmx6 As Integer = Asc(DrawDeclIOV5.yrname(j5)) - 64
                                                If DrawDeclIOV5.krmItemDes(itmx6) <> "" Then
                                                    treeNode1 = DrawDeclIOV5.yrname(j5) & " - " & DrawDeclIOV5.krmItemDes(itmx6)
                                                End If
                                            Else
                                                treeNode1 = DrawDeclIOV5.yrname(j5)

                                                If DrawDeclIOV5.Krajewski = True Then treeNode1 = DrawDeclIOV5.yrname(j5)

                                                Dim itmx6 As Integer = Asc(DrawDeclIOV5.yrname(j5)) - 64
                                                If DrawDeclIOV5.krmItemDes(itmx6) <> "" Then
                                                    treeNode1 = DrawDeclIOV5.yrname(j5) & " - " & DrawDeclIOV5.krmItemDes(itmx6)
                                                End If
                                            End If
                                            'TheLevel4
                                            TheLevel4 = New TreeNode()

                                            TheLevel4.Name = "node" & Trim(Str(j5))
                                            TheLevel4.Text = treeNode1
                                            BOM.Nodes("node0").Nodes(TheLevel1.Name).Nodes(TheLevel2.Name).Nodes(TheLevel3.Name).Nodes.Add(TheLevel4)

                                            j1 = j5

                                        End If

                                    Next j5

                                End If
                            Next j4

                        End If
                    Next j3
                End If
            Next
            ' Expands every node so the whole indented structure shows at once.
            BOM.ExpandAll()
            BOM.Visible = True
            Exit Sub

WrongLevel:
            ' Flags ErrorBOM and, on the first pass only, shows a message naming the item and its
            ' row before changing that row's level.
            ErrorBOM = True
            If errShown = False Then
                errShown = True
                MsgBox("An error has occurred while creating the MRP Product Tree/Indented " & _
                       "Bill of Materials. The cause is that the level of item " & DrawDeclIOV5.yrname(j8) & _
                       " in line" & Str(j8) & " is more than two levels below its parent. " & _
                       "We are going to adjust the level of this item but we may not do it " & _
                       "correctly. Please check all levels. The levels in the indented Bill of Materials " & _
                       "for this item and the following items may not be correct")
                ' Sets the row one level below the row above it. For example, if the row above is
                ' at level 1, this row becomes level 2; the routine then exits.
                DrawDeclIOV5.a(j8, 1) = DrawDeclIOV5.a(j8 - 1, 1) + 1
                Exit Sub
            End If
            Resume Next
        End If

    End Sub


    Private Sub ToolStripStatusLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel1.Click
        Try
            ' Runs bigtest(True). Any exception it throws is caught and ignored, so the click
            ' never shows an error.
            bigtest(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FormatToolbarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatToolbarToolStripMenuItem.Click
        ' Each click flips the formatting toolbar between shown and hidden.
        toolstrip2.Visible = Not toolstrip2.Visible
    End Sub

    Private Sub OpenTextTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenTextTSM.Click
        ' Opens the examples menu at a fixed point 125 by 60 pixels into the form.
        ExamplesMenuStrip.Show(Me, 125, 60)
    End Sub


    Private Sub MODULEtsm_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MODULEtsm.Click
    End Sub


    Private Sub StatusPanelV5_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusPanelV5.ItemClicked

    End Sub

    Private Sub ExampleTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExampleTSB.Click

    End Sub

    Private Sub ExampleTSB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ExampleTSB.MouseDown

        ' Opens the examples menu at the click coordinates shifted by the same 125 and 60 used in
        ' OpenTextTSM_Click.
        ExamplesMenuStrip.Show(Me, e.X + 125, e.Y + 60)


    End Sub

End Class
