' Draws an editable decision tree on the form's own surface and rolls it back to expected values.
' The tree lives in the shared nodes array, and the code relies on each parent having a lower
' index than its children. resetTree loads nodes from the data matrix. The add, remove, copy and
' node-type handlers reshape the array and then call drawGraph, which lays nodes out in columns by
' level and in rows by leaf order. Shapes are drawn in a logical window of roughly 0 to 100
' through a scale transform on grTree, while text is placed in pixels after that transform is
' removed, so the scaled flag must always match grTree's state. compute fills every node's value
' from the leaves upward and redraws with values and chosen branches. The finished picture can be
' saved, copied or printed.
Imports System.Math
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Public Class frmDecTree

    ''' <summary>
    ''' Surface all drawing goes to; drawGraph disposes and recreates it on every pass, so nothing
    ''' drawn here survives a repaint.
    ''' </summary>
    Dim grTree As Graphics = Me.CreateGraphics
    Dim currentPen As New Pen(Color.Black)
    Dim currentFont As New Font("Arial", 8.25, FontStyle.Regular)
    Dim currentBrush As New SolidBrush(Color.Black)
    Dim currentPoint As New PointF()
    ''' <summary>
    ''' Pixels per logical unit, set by hScale; hline also uses the x factor to keep its pen about
    ''' one pixel wide.
    ''' </summary>
    Dim gScaleFactorX, gScalefactorY
    ''' <summary>
    ''' True while grTree carries the world transform; scaleMe and unscaleMe test it so the
    ''' transform is never applied twice or reset needlessly.
    ''' </summary>
    Dim scaled As Boolean
    Dim meWidth, meHeight
    ''' <summary>
    ''' Logical window: gyMin is the bottom edge (110) and gyMax the top edge (-10), so logical y
    ''' grows downward like pixels.
    ''' </summary>
    Dim gxMin, gxMax, gyMin, gyMax
    ''' <summary>
    ''' Raised while controls are filled from code, so the TextChanged handlers that check it do not
    ''' write the values back into nodes.
    ''' </summary>
    Dim noloop As Boolean
    ''' <summary>
    ''' Fraction of the horizontal gap between parent and child at which a branch line bends.
    ''' </summary>
    Dim arcpct As Single
    ''' <summary>
    ''' Half the side of a decision square in logical units; also the radius used in hit tests and
    ''' label offsets.
    ''' </summary>
    Dim recsize As Single
    Dim EventLabelNumber As Integer
    Dim decisionLabelNumber As Integer
    ''' <summary>
    ''' Marks nodes to delete during cmdRemoveBranch; indices above 100 are outside its range.
    ''' </summary>
    Dim removelist(100) As Boolean
    ''' <summary>
    ''' Source node of a stored subtree for pasting; 0 means nothing has been copied.
    ''' </summary>
    Dim copyNode As Integer
    ''' <summary>
    ''' Remembers whether the last drawing showed computed values, so Paint repeats the same view.
    ''' </summary>
    Dim currentPrintValue As Boolean
    ''' <summary>
    ''' Tracks which edit box was entered last, so its text is selected only on the first focus and
    ''' not again while focus stays in that box.
    ''' </summary>
    Dim currentTextIsBranch As Boolean
    Dim currentTextIsProb As Boolean
    Dim currentTextIsProfit As Boolean
    ''' <summary>
    ''' Raster operation for BitBlt that copies source pixels unchanged.
    ''' </summary>
    Const SRCCOPY As Int32 = &HCC0020

    ''' <summary>
    ''' Win32 block transfer used by GetFormImage to copy the form's on-screen pixels into a bitmap.
    ''' </summary>
    Private Declare Auto Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, _
        ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, _
        ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean

    ''' <summary>
    ''' Sets the logical window from the zoom control and the form size, then applies the transform
    ''' through scaleMe.
    ''' </summary>
    Private Sub hScale(ByVal ntimes)
        ' The second pass of drawGraph keeps the window and scale factors computed in the first
        ' pass.
        If ntimes = 2 Then Return
        gxMin = 0 : gyMin = 110 : gxMax = 100 : gyMax = -10
        Dim hZoom As Decimal
        ' A zoom of 200 gives hZoom 2 and shrinks the window to x 0..50 and y 55..-5, so every
        ' shape appears twice as large.
        hZoom = grDecZoom.Value / 100
        gxMin = gxMin / hZoom
        gxMax = gxMax / hZoom
        gyMin = gyMin / hZoom
        gyMax = gyMax / hZoom


        ' The side panel's width is excluded, so the tree fits to its left; for example, a form
        ' 1000 wide with a 200-wide panel gives 800 px.
        meWidth = Width : If Panel1.Visible Then meWidth = meWidth - Panel1.Width
        meHeight = Height
        ' With 800 px over 100 units the x factor is 8; y spans 120 units, so a form 600 high
        ' gives 5 px per unit.
        gScaleFactorX = meWidth / (gxMax - gxMin)
        gScalefactorY = meHeight / Math.Abs(gyMin - gyMax)
        scaleMe()
    End Sub

    ''' <summary>
    ''' With the default prepend order the translation acts first, so logical (x, y) becomes ((x -
    ''' gxMin)·sx, (y - gyMax)·sy); logical y = -10 therefore lands on pixel row 0.
    ''' </summary>
    Private Sub scaleMe()

        If scaled Then Exit Sub
        grTree.ScaleTransform(gScaleFactorX, gScalefactorY)
        grTree.TranslateTransform(-gxMin, -gyMax)
        scaled = True
    End Sub

    ''' <summary>
    ''' Removes the world transform so that text can be placed directly in pixel coordinates.
    ''' </summary>
    Private Sub unscaleMe()

        If Not scaled Then Exit Sub
        grTree.ResetTransform()
        scaled = False
    End Sub


    Private Sub frmDecTree_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.WindowState = FormWindowState.Maximized
        Me.MdiParent = results
    End Sub

    Private Sub frmDecTree_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The tree is drawn on the form only, so a repaint of the form draws it again.
        drawGraph(currentPrintValue)
    End Sub

    ''' <summary>
    ''' The label reads Profit when minmaxtog is 1, which is the same flag compute uses to choose
    ''' maximising over minimising.
    ''' </summary>
    Private Sub frmDecTree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        hScale(0)
        If minmaxtog = 1 Then
            Label5.Text = "Profit"
        Else
            Label5.Text = "Cost"
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the nodes array from the data matrix a and the row names in yrname; with no rows,
    ''' only a root decision node at level 1 is left.
    ''' </summary>
    Public Sub resetTree()
        Me.WindowState = FormWindowState.Maximized

        ' The scrollbar writes raise scrollNode_ValueChanged, which fills the edit boxes; noloop
        ' keeps those box changes from being stored into nodes.
        noloop = True
        scrollNode.Minimum = 1
        scrollNode.Maximum = 1
        scrollNode.Value = 1
        noloop = False
        decisionLabelNumber = 0
        EventLabelNumber = 0
        ' The array is reset to indices 0..100, which bounds how many nodes the tree can hold.
        ReDim nodes(100)
        nodes(1).endNode = 1
        nodes(1).startNode = 0
        nodes(1).level = 1
        nodes(1).decisionNode = True
        scrollNode.Minimum = 1
        scrollNode.Maximum = 1
        scrollNode.Value = 1

        numNodes = 0
        maxnode = 1
        maxLevel = 1
        ' On an empty data set numNodes is 0 while maxnode stays 1, so the root alone is drawn.
        If nrows <= 0 Then Exit Sub
        numNodes = nrows
        maxnode = nrows
        noloop = True
        scrollNode.Maximum = nrows
        noloop = False

        ' Matrix columns map in this order: start node, end node, number of children, parent,
        ' position among siblings, probability, cost, decision flag (any nonzero value means
        ' decision), level. maxLevel tracks the deepest level found.
        For i = 1 To nrows
            nodes(i).name = yrname(i)
            nodes(i).startNode = a(i, 1)
            nodes(i).endNode = a(i, 2)
            nodes(i).children = a(i, 3)
            nodes(i).parent = a(i, 4)
            nodes(i).positionInParentSet = a(i, 5)
            nodes(i).probability = a(i, 6)
            nodes(i).cost = a(i, 7)
            nodes(i).decisionNode = Not a(i, 8) = 0
            nodes(i).level = a(i, 9)
            If maxLevel < a(i, 9) Then maxLevel = a(i, 9)
        Next i
    End Sub


    ''' <summary>
    ''' Text always goes to currentPoint in pixels, which is why the transform is removed first.
    ''' </summary>
    Sub hPrint(ByVal s As String)
        If scaled Then unscaleMe()
        grTree.DrawString(s, currentFont, currentBrush, currentPoint)
    End Sub

    ''' <summary>
    ''' Lays out and draws the whole tree. printValues adds each node's computed value and colours
    ''' the chosen branches instead of highlighting the selected node.
    ''' </summary>
    Sub drawGraph(ByVal printValues As Boolean)

        Dim arr(100, 2) As Single
        Dim solStr As String
        ' Runs three full passes over the drawing, each on a freshly created Graphics; only the
        ' first clears the background.
        For nTimes = 1 To 3
            ' solStr is reset at the top of each pass because the branch loop below overwrites it
            ' with branch names.
            If Krajewski Then
                solStr = "EV"
            Else
                solStr = "EMV"
            End If
            currentPrintValue = printValues
            frmDecTree_Visible = True
            If grTree IsNot Nothing Then grTree.Dispose()
            grTree = Me.CreateGraphics
            hScale(nTimes)
            If nTimes = 1 Then

                ' Bisque is the background colour; the edit handlers later erase old labels by
                ' drawing over them in Bisque.
                grTree.Clear(Color.Bisque)

            End If

            ' The title goes at the logical corner (gxMin, gyMin), converted to pixels.
            hCurrentX(gxMin)
            hCurrentY(gyMin)
            hPrint(yptitle)

            recsize = 2
            instruction = "Click on a node or use the scrollbar/textbox" & _
                " on the right to select a node. Then select the number of branches to add." & _
                " Then Click on 'add branches'. Then edit any data in the data area" & _
                " at the bottom right."
            results.EDITtsm.Enabled = False
            Dim i As Integer, h As Single
            Dim pointerarr As Integer
            Dim myY2, myY3
            Dim ylowbnd, yupbnd
            Dim ultimatebndl, ultimatebndh
            Dim mnode As Integer
            Dim level
            Dim xc, ymid, xc2, ymid2, xc3
            Dim eachrange As Single
            Dim valueStr As String

            ' Gives each node a sort key with one decimal digit per level. For example, with
            ' maxLevel 3 the root is 100, its second child is 100 + 2·10 = 120, and that node's
            ' first child is 121. A parent's key must already exist, which the parent-before-child
            ' index order ensures.
            For i = 1 To maxnode

                If i = 1 Then
                    nodes(i).number = 10 ^ (maxLevel - 1)
                Else
                    pointerarr = nodes(i).parent
                    level = nodes(i).level
                    nodes(i).number = nodes(pointerarr).number + nodes(i).positionInParentSet * 10 ^ (maxLevel - level)
                End If
                ' Rows are filled in reverse index order, pairing each key with its node index.
                arr(maxnode - i + 1, 1) = nodes(i).number
                arr(maxnode - i + 1, 2) = i
            Next i
            ' After the previous loop i is maxnode + 1, so the sort also includes an all-zero row.
            ' Swapping whenever row j is greater than row k orders the rows by descending key,
            ' which leaves the zero row last, outside 1..maxnode.
            For j = 1 To i

                For k = 1 To i
                    If arr(j, 1) > arr(k, 1) Then
                        myY2 = arr(j, 1)
                        myY3 = arr(j, 2)
                        arr(j, 1) = arr(k, 1)
                        arr(j, 2) = arr(k, 2)
                        arr(k, 1) = myY2
                        arr(k, 2) = myY3
                    End If
                Next k
            Next j

            ' Walking the rows backwards visits keys in ascending, depth-first order, so leaves
            ' are numbered 1, 2, 3… from top to bottom.
            h = 0
            For j = maxnode To 1 Step -1

                i = arr(j, 2)
                If nodes(i).children = 0 Then
                    h = h + 1 : nodes(i).numfinalnode = h
                End If
            Next j

            For j = 1 To maxnode
                nodes(j).yCenter = 0
            Next j
            ' Each leaf takes a band of 100/(h+1); with 3 leaves the bands are 25 wide and the
            ' leaf centres are 12.5, 37.5 and 62.5.
            eachrange = 100 / (h + 1)
            For j = 1 To maxnode
                i = arr(j, 2)
                If nodes(i).children = 0 Then
                    ylowbnd = (nodes(i).numfinalnode - 1) * eachrange
                    yupbnd = nodes(i).numfinalnode * eachrange
                    nodes(i).yCenter = (ylowbnd + yupbnd) / 2
                End If
                ' Descending keys put every child before its parent. The parent gains half of its
                ' first child's centre and half of its last child's centre, which is their
                ' midpoint; an only child adds both halves. The root's parent is 0, so its share
                ' goes into unused slot 0.
                pointerarr = nodes(i).parent
                If nodes(i).positionInParentSet = 1 Then
                    nodes(pointerarr).yCenter = nodes(pointerarr).yCenter + nodes(i).yCenter / 2
                End If
                If nodes(i).positionInParentSet = nodes(pointerarr).children Then
                    nodes(pointerarr).yCenter = nodes(pointerarr).yCenter + nodes(i).yCenter / 2
                End If
            Next j

            For i = 1 To maxnode  'loop over branches 
                level = nodes(i).level
                ' Level L of maxLevel sits in the middle of column L; with maxLevel 3, level 2
                ' spans 33.3..66.7, giving x = 50.
                ultimatebndl = (100 * (level - 1)) / maxLevel
                ultimatebndh = (100 * (level)) / maxLevel
                xc = (ultimatebndl + ultimatebndh) / 2
                ymid = nodes(i).yCenter

                nodes(i).xCenter = xc
                ' In edit view the node chosen on the scrollbar gets its own colour code;
                ' hforecolor draws any code it does not list in black.
                If Not printValues And scrollNode.Value = i Then
                    hforecolor(RGB(0, 128, 0))
                Else
                    hforecolor(0)
                End If
                If nodes(i).decisionNode Then
                    hline(xc - recsize, ymid - recsize, xc - recsize, ymid + recsize)
                    hline(xc - recsize, ymid + recsize, xc + recsize, ymid + recsize)
                    hline(xc + recsize, ymid + recsize, xc + recsize, ymid - recsize)
                    hline(xc + recsize, ymid - recsize, xc - recsize, ymid - recsize)
                Else
                    hCircle(xc, ymid, 2)
                End If
                hCurrentX(xc)
                hCurrentY(ymid)
                ' Lifting the text by half its height centres the node number vertically on the
                ' node.
                currentPoint.Y = currentPoint.Y - hTextHeight("Q") / 2

                hPrint(Trim(Str(i)))
                If printValues Then
                    hforecolor(solClranswer)
                    If DollarCheck.Checked Then
                        valueStr = solStr & " = $" & hFrmt(nodes(i).Value)
                    Else
                        valueStr = solStr & " =" & hFrmt(nodes(i).Value)
                    End If
                    hCurrentX(xc)
                    ' Shifting left by half the string width centres the value horizontally under
                    ' the node, one text line lower.
                    currentPoint.X = currentPoint.X - hTextwidth(valueStr) / 2
                    hCurrentY(ymid)
                    currentPoint.Y = currentPoint.Y + 1 * hTextHeight("0")
                    hPrint(valueStr)
                    hforecolor(0)
                End If
            Next i


            ' Each branch runs from the parent's right edge, slanting to a bend at arcpct of the
            ' gap and at the child's height, then straight to the child's left edge.
            arcpct = 1 / 4
            For i = 2 To maxnode
                xc2 = nodes(i).xCenter
                ymid2 = nodes(i).yCenter
                mnode = nodes(i).startNode
                xc = nodes(mnode).xCenter
                ymid = nodes(mnode).yCenter
                ' For a parent at x 16.7 and a child at x 50 the bend is at 16.7 + 0.25·33.3 = 25.
                xc3 = xc + arcpct * (xc2 - xc)
                If printValues Then
                    ' With values shown, the branch that compute recorded in the parent's
                    ' childUsed is drawn in the solution colour.
                    If nodes(mnode).childUsed = i Then
                        hforecolor(solClranswer)
                    Else
                        hforecolor(0)
                    End If
                ElseIf scrollNode.Value = i Then
                    hforecolor(RGB(0, 128, 0))
                Else
                    hforecolor(0)
                End If
                hline(xc + recsize, ymid, xc3, ymid2)
                hline(xc3, ymid2, xc2 - recsize, ymid2)
                solStr = nodes(i).name
                ' Branches leaving an event node carry their probability in brackets after the
                ' name.
                If Not nodes(mnode).decisionNode Then
                    solStr = solStr & " (" & Str(nodes(i).probability) & ")"
                End If
                hCurrentX(xc3)
                hCurrentY(ymid2)
                ' The name is placed one text height above the horizontal part of the branch.
                currentPoint.Y = currentPoint.Y - hTextHeight("mystr$")
                hPrint(solStr)
                hforecolor(0)
                ' A leaf's cost is written just right of its node and centred vertically; any
                ' other branch's cost goes at the bend, below the name.
                If nodes(i).children = 0 Then
                    hCurrentX(xc2 + recsize)
                    hCurrentY(ymid2)
                    currentPoint.Y = currentPoint.Y - hTextHeight("Q") / 2
                Else
                    hCurrentX(xc3)
                    hCurrentY(ymid2)
                End If

                ' A zero cost is left off the drawing.
                If nodes(i).cost <> 0 Then
                    If DollarCheck.Checked Then
                        hPrint("$" & Str(nodes(i).cost))
                    Else
                        hPrint(Str(nodes(i).cost))
                    End If

                End If
            Next i
        Next nTimes
    End Sub


    Private Sub hline(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, _
                      ByVal y2 As Single)
        ' A width of 1/gScaleFactorX logical units scales back to about one pixel horizontally.
        Dim currentPen2 As New Pen(currentPen.Color, 1 / gScaleFactorX)
        currentPen2.DashStyle = currentPen.DashStyle

        If Not scaled Then scaleMe()
        If yext = "LEA" Then
            grTree.DrawLine(currentPen2, x1, y1, x2, y2)
        Else
            grTree.DrawLine(currentPen2, x1, y1, x2, y2)
        End If
        currentPen2.Dispose()

    End Sub

    Private Sub hCircle(ByVal x, ByVal y, ByVal radius)
        If Not scaled Then scaleMe()
        Dim currentPen2 As New Pen(currentPen.Color, 1 / gScaleFactorX)
        If Not scaled Then scaleMe()
        ' The centre and radius are rounded with CInt to whole logical units, and a radius that
        ' rounds to 0 becomes 1.
        Dim xcent As Integer = CInt(x), ycent As Integer = CInt(y), rada As Integer
        rada = CInt(radius)
        If rada = 0 Then rada = 1

        grTree.DrawEllipse(currentPen2, xcent - rada, ycent - rada, 2 * rada, 2 * rada)
        currentPen2.Dispose()

    End Sub

    ''' <summary>
    ''' Converts a logical x into a pixel column; both assignments give the same value, e.g. x 50
    ''' with gxMin 0 and meWidth 800 gives 400.
    ''' </summary>
    Private Sub hCurrentX(ByVal value)
        If scaled Then unscaleMe()

        currentPoint.X = (value - gxMin) * gScaleFactorX
        currentPoint.X = meWidth * (value - gxMin) / (gxMax - gxMin)

    End Sub

    ''' <summary>
    ''' Converts a logical y into a pixel row. With gyMax -10, gyMin 110 and meHeight 600, y 50
    ''' gives 600·(-60)/(-120) = 300.
    ''' </summary>
    Private Sub hCurrentY(ByVal value)

        If scaled Then unscaleMe()

        currentPoint.Y = meHeight * (gyMax - value) / (gyMax - gyMin)

    End Sub



    ''' <summary>
    ''' Measures with the current font on grTree; the result is returned as an untyped value.
    ''' </summary>
    Private Function hTextHeight(ByVal s As String)
        Dim sz As Object
        sz = grTree.MeasureString(s, currentFont)

        hTextHeight = Math.Abs(sz.Height)
    End Function

    ''' <summary>
    ''' Selects a shared system pen and brush by colour code. 0 and any unlisted code give black, 1
    ''' gives the Bisque background used for erasing, and 255 gives red.
    ''' </summary>
    Private Sub hforecolor(ByVal c As Long)
        Dim p = currentPen.DashStyle
        currentPen = Nothing
        Select Case c
            Case 0
                currentPen = Pens.Black
                currentBrush = Brushes.Black
            Case solClranswer 'blue
                currentPen = Pens.Blue
                currentBrush = Brushes.Blue
            Case solClranswer2 'magenta
                currentPen = Pens.Magenta
                currentBrush = Brushes.Magenta
            Case 255
                currentPen = Pens.Red
                currentBrush = Brushes.Red
            Case 1
                currentPen = Pens.Bisque
                currentBrush = Brushes.Bisque
            Case Else
                currentPen = Pens.Black
                currentBrush = Brushes.Black
        End Select

    End Sub

    Private Function hTextwidth(ByVal s As String)
        Dim sz As Object
        sz = grTree.MeasureString(s, currentFont)
        Return Math.Abs(sz.Width)

    End Function




    ''' <summary>
    ''' iStartEdit marks edit mode, so a later zoom change redraws without values.
    ''' </summary>
    Private Sub cmdAddBranches_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddBranches.Click
        Dim i As Integer
        Dim nadd As Integer = scrollNumToAdd.Value
        Dim parent As Integer = scrollNode.Value
        iStartEdit = True
        addBranches(nadd, parent, i)
    End Sub

    ''' <summary>
    ''' Adds nadd children under parent and keeps the parent-before-child index order; the iReturn
    ''' argument is not used.
    ''' </summary>
    Sub addBranches(ByVal nadd As Integer, ByVal parent As Integer, ByVal iReturn As Integer)

        Dim level As Integer
        Dim n As Integer, a As Integer
        Dim oldchildren As Integer

        ' A leaf parent gets its new children appended after maxnode, so no existing index moves.
        If nodes(parent).children = 0 Then
            level = nodes(parent).level + 1
            If level > maxLevel Then maxLevel = level
            nodes(parent).children = nadd
            For i = 1 To nadd
                maxnode = maxnode + 1
                nodes(maxnode).endNode = maxnode
                nodes(maxnode).startNode = parent
                nodes(maxnode).level = level
                nodes(maxnode).positionInParentSet = i
                ' New children take the opposite node type to their parent. Under an event node
                ' they share probability equally, so 3 children get 1/3 each.
                nodes(maxnode).decisionNode = Not nodes(parent).decisionNode
                nodes(maxnode).parent = parent
                If Not nodes(parent).decisionNode Then
                    nodes(maxnode).probability = 1 / nadd
                    EventLabelNumber = EventLabelNumber + 1
                    nodes(maxnode).name = "Event" & Str(EventLabelNumber)
                Else
                    decisionLabelNumber = decisionLabelNumber + 1
                    nodes(maxnode).name = "Decision" & Str(decisionLabelNumber)
                End If
                ' The scrollbar is extended to the first new child and selects it.
                If i = 1 Then
                    scrollNode.Maximum = maxnode
                    scrollNode.Value = maxnode
                End If
            Next i
            scrollNode.Maximum = maxnode
        Else
            ' When children already exist, the new ones are inserted directly after the existing
            ' siblings, which the code expects to sit together from the first child onward.
            level = nodes(parent).level + 1
            oldchildren = nodes(parent).children
            ' Children follow their parent in the array, so the search for the first child starts
            ' at the parent itself.
            For a = parent To maxnode
                If nodes(a).startNode = parent Then
                    n = a : Exit For
                End If
            Next a

            ' Shifts every node after the sibling block up by nadd, copying from the top down so
            ' that nothing is overwritten before it is moved. For example, with a first child at
            ' 4, 2 old children, maxnode 7 and nadd 1, nodes 6 and 7 move to 7 and 8.
            For i = maxnode + nadd To n + oldchildren + nadd Step -1
                nodes(i) = nodes(i - nadd)
            Next i
            For i = n + oldchildren + nadd To maxnode + nadd
                ' Only nodes whose parent was itself moved have their startNode and parent raised
                ' by nadd; references to lower indices stay valid as they are.
                If nodes(i).startNode >= n + oldchildren Then
                    nodes(i).startNode = nodes(i).startNode + nadd
                    nodes(i).parent = nodes(i).parent + nadd
                End If
            Next i
            nodes(parent).children = nodes(parent).children + nadd

            For i = 1 To nadd
                ' The new children fill the gap, continue the sibling positions after oldchildren,
                ' and copy the type of the first existing sibling. Under an event node they start
                ' with probability 0, leaving the existing probabilities unchanged.
                a = n + oldchildren - 1 + i 'child number, but keep as nodenumber
                nodes(a).endNode = a
                nodes(a).startNode = parent
                nodes(a).parent = parent
                nodes(a).level = level
                nodes(a).positionInParentSet = oldchildren + i
                nodes(a).decisionNode = nodes(n).decisionNode
                If Not nodes(parent).decisionNode Then
                    nodes(a).probability = 0
                    EventLabelNumber = EventLabelNumber + 1
                    nodes(a).name = "Event" & Str(EventLabelNumber)
                Else
                    decisionLabelNumber = decisionLabelNumber + 1
                    nodes(a).name = "Decision" & Str(decisionLabelNumber)
                End If
            Next i
            maxnode = maxnode + nadd
        End If
        ' endNode is kept equal to the index because cmdRemoveBranch uses it to map old indices to
        ' new ones.
        For i = 1 To maxnode
            'All branches, new and old, have to have endnodes updated
            nodes(i).endNode = i
        Next i

        drawGraph(False)
    End Sub

    ''' <summary>
    ''' Loads the selected branch into the edit area, sets the captions and enabled state of the
    ''' buttons, and redraws to move the highlight.
    ''' </summary>
    Private Sub scrollNode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scrollNode.ValueChanged
        Dim branchString As String = CStr(sender.value), onestr As String, _
        branchNum As Integer, startNode As Integer, CanChange As Boolean
        If nodes Is Nothing Then Exit Sub
        ' An index outside the array leaves the handler without changing anything.
        Try
            onestr = nodes(CInt(scrollNode.Value)).startNode
        Catch
            Exit Sub
        End Try
        ' noloop is still low at this point, so writing txtProb and txtProfit runs their
        ' TextChanged handlers, which parse the text back into the node and repaint its label.
        txtProb.Text = nodes(CInt(scrollNode.Value)).probability
        frame2.Text = "Data for branch" & Str(onestr) & "-" & Trim(Str(branchString))
        txtProfit.Text = nodes(CInt(scrollNode.Value)).cost

        noloop = True

        txtBranchName.Text = nodes(CInt(scrollNode.Value)).name

        noloop = False
        noloop = False

        branchNum = scrollNode.Value
        If nodes(branchNum).decisionNode Then
            ' cmdDecision_Click reads this caption to decide which way to switch, so the two texts
            ' must match exactly.
            cmdDecision.Text = "Change to event node"
        Else
            cmdDecision.Text = "Change to decision node"
        End If
        startNode = nodes(branchNum).startNode
        ' A probability can be entered only for a branch that leaves an event node.
        If nodes(startNode).decisionNode Then
            txtProb.Enabled = False
        Else
            txtProb.Enabled = True
        End If
        cmdCopySubtree.Enabled = False
        cmdCopySubtree.Text = "Copy/paste subtree"
        ' A leaf can receive a paste once a source has been copied, and a node with children
        ' offers itself as a copy source; any other leaf leaves the button disabled with its
        ' default caption.
        If nodes(branchNum).children = 0 And copyNode > 0 Then
            cmdCopySubtree.Text = "Paste subtree to node" & Str(scrollNode.Value)
            cmdCopySubtree.Enabled = True
            LabelSubTree.Visible = True
        ElseIf nodes(branchNum).children > 0 Then
            cmdCopySubtree.Text = "Copy subtree at node" & Str(scrollNode.Value)
            cmdCopySubtree.Enabled = True
            LabelSubTree.Visible = False
        End If

        CanChange = False
        ' Node 1 is the root and has no incoming branch, so its data and removal controls are
        ' disabled.
        If branchNum = 1 Then CanChange = False Else CanChange = True
        frame2.Enabled = CanChange
        lblProb.Enabled = CanChange
        Label5.Enabled = CanChange
        Label6.Enabled = CanChange
        txtProfit.Enabled = CanChange
        txtProb.Enabled = txtProb.Enabled And CanChange
        lblProb.Enabled = txtProb.Enabled
        cmdRemoveBranch.Enabled = CanChange
        frame2.Enabled = CanChange

        drawGraph(False)

    End Sub


    ''' <summary>
    ''' Selecting all the text on entry lets typing replace the old value.
    ''' </summary>
    Private Sub txtBranchName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBranchName.GotFocus

        If currentTextIsBranch Then Exit Sub
        txtBranchName.SelectAll()
        currentTextIsBranch = True : currentTextIsProb = False : currentTextIsProfit = False
    End Sub
    ''' <summary>
    ''' Stores the new name and repaints only this branch's label instead of redrawing the whole
    ''' tree.
    ''' </summary>
    Private Sub txtBranchName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBranchName.TextChanged
        If noloop Then Exit Sub
        Dim branchNum As Integer = scrollNode.Value, firststr As Integer, startnode As Integer, ultname As String, xc, ymid, x, y
        firststr = InStr(txtBranchName.Text, ",")
        ' A name containing a comma is replaced by the stored name, which runs this handler again
        ' with that name.
        If firststr > 0 Then
            MsgBox("Commas are not permitted in names in POM-QM for Windows")
            txtBranchName.Text = nodes(branchNum).name
        End If
        ultname = nodes(branchNum).name
        nodes(branchNum).name = txtBranchName.Text
        xc = nodes(branchNum).xCenter
        ymid = nodes(branchNum).yCenter
        startnode = nodes(branchNum).startNode
        x = nodes(startnode).xCenter
        y = nodes(startnode).yCenter

        x = x + arcpct * (xc - x)
        hCurrentX(x)
        hCurrentY(ymid)
        currentPoint.Y = currentPoint.Y + -hTextHeight("Q")
        ' The old label is first written in the background colour to wipe it out, and then a
        ' background rectangle the size of the old name and probability is filled.
        hforecolor(1)

        hPrint(ultname)
        If Not nodes(startnode).decisionNode Then
            ultname = ultname & "(" & Str(nodes(branchNum).probability) & ")"
        End If
        Dim mybrush As New SolidBrush(Color.Bisque)
        Dim w1, tall
        w1 = hTextwidth(ultname)
        tall = hTextHeight(ultname)

        grTree.FillRectangle(mybrush, New Rectangle(currentPoint.X, currentPoint.Y, w1, tall))
        mybrush.Dispose()
        hforecolor(0)
        hCurrentX(x)
        hCurrentY(ymid)

        ' The new label is built the same way drawGraph builds it, with the probability added for
        ' event-node branches, and placed one text height above the line.
        ultname = txtBranchName.Text
        If Not nodes(startnode).decisionNode Then
            ultname = ultname & " (" & Str(nodes(branchNum).probability) & ")"
        End If
        currentPoint.Y = currentPoint.Y - hTextHeight(ultname)

        hPrint(ultname)

    End Sub

    Private Sub txtProb_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProb.GotFocus

        If currentTextIsProb Then Exit Sub
        txtProb.SelectAll()
        currentTextIsBranch = False : currentTextIsProb = True : currentTextIsProfit = False
    End Sub

    ''' <summary>
    ''' Stores the typed probability and rewrites the branch label; the old label is painted over in
    ''' the background colour before the new one is printed.
    ''' </summary>
    Private Sub txtProb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProb.TextChanged
        If noloop Then Exit Sub
        Dim branchNum As Integer = scrollNode.Value, ultname As String, vararg, myY2, myY3, x, y
        ultname = nodes(branchNum).name
        vararg = nodes(branchNum).probability
        ' Val reads the leading number, so "0.3x" stores 0.3 and text with no number stores 0.
        nodes(branchNum).probability = Val(txtProb.Text)
        x = nodes(branchNum).xCenter
        y = nodes(branchNum).yCenter

        Dim startnode As Integer = nodes(branchNum).startNode
        myY2 = nodes(startnode).xCenter
        myY3 = nodes(startnode).yCenter
        x = myY2 + arcpct * (x - myY2)
        hCurrentX(x)
        hCurrentY(y)

        currentPoint.Y = currentPoint.Y + hTextHeight("Q")
        hforecolor(1)
        ultname = nodes(branchNum).name
        If Not nodes(startnode).decisionNode Then
            ultname = ultname & " (" & Str(vararg) & ")"
        End If

        hPrint(ultname)

        hforecolor(0)

        hCurrentX(x)
        hCurrentY(y)

        currentPoint.Y = currentPoint.Y + hTextHeight("Q")

        ultname = nodes(branchNum).name
        ultname = ultname & " (" & Str(nodes(branchNum).probability) & ")"
        currentPoint.Y = currentPoint.Y - 2 * hTextHeight(ultname)
        Dim mybrush As New SolidBrush(Color.Bisque)
        Dim tall, w1
        w1 = hTextwidth(ultname)
        tall = hTextHeight(ultname)

        grTree.FillRectangle(mybrush, New Rectangle(currentPoint.X, currentPoint.Y, w1, tall))
        mybrush.Dispose()

        hPrint(ultname)

    End Sub


    Private Sub txtProfit_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProfit.GotFocus

        If currentTextIsProfit Then Exit Sub
        txtProfit.SelectAll()
        currentTextIsBranch = False : currentTextIsProb = False : currentTextIsProfit = True
    End Sub
    ''' <summary>
    ''' Stores the typed cost and writes it at the same place drawGraph uses, over a background
    ''' rectangle sized by the branch name.
    ''' </summary>
    Private Sub txtProfit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProfit.TextChanged
        If noloop Then Exit Sub
        Dim branchNum As Integer = scrollNode.Value, ultname As String, vararg, myY2, myY3, x, y, xc3
        ultname = nodes(branchNum).name
        vararg = nodes(branchNum).cost
        nodes(branchNum).cost = Val(txtProfit.Text)
        x = nodes(branchNum).xCenter
        y = nodes(branchNum).yCenter

        Dim startnode As Integer = nodes(branchNum).startNode
        myY2 = nodes(startnode).xCenter
        myY3 = nodes(startnode).yCenter
        xc3 = myY2 + arcpct * (x - myY2)
        ' A leaf's cost sits right of its node, one unit further out than in drawGraph; any other
        ' branch's cost sits at the bend.
        If nodes(branchNum).children = 0 Then
            hCurrentX(x + recsize + 1) : hCurrentY(y)
            currentPoint.Y = currentPoint.Y - hTextHeight("Q") / 2
        Else
            hCurrentX(xc3) : hCurrentY(y)
        End If


        hforecolor(0)
        Dim mybrush As New SolidBrush(Color.Bisque)
        Dim tall, w1
        w1 = hTextwidth(ultname)
        tall = hTextHeight(ultname)

        grTree.FillRectangle(mybrush, New Rectangle(currentPoint.X, currentPoint.Y, w1, tall))
        mybrush.Dispose()

        hPrint("$" & Str(hFrmtD(nodes(branchNum).cost)))

    End Sub


    ''' <summary>
    ''' Switches the selected node between decision and event and redraws.
    ''' </summary>
    Private Sub cmdDecision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDecision.Click
        Dim i
        If cmdDecision.Text = "Change to decision node" Then
            i = scrollNode.Value
            nodes(CInt(i)).decisionNode = True
            ' Moving the scrollbar to 1 and back forces ValueChanged, which refreshes the captions
            ' and edit area even though the selection ends where it began.
            scrollNode.Value = 1
            scrollNode.Value = i
            drawGraph(False)
        Else
            i = scrollNode.Value
            nodes(CInt(i)).decisionNode = False
            scrollNode.Value = 1
            scrollNode.Value = i
            drawGraph(False)
        End If
    End Sub

    ''' <summary>
    ''' Turns pixels into logical units, with gyMax as the top edge. The first node within
    ''' 2*recsize in both directions is selected. The right button is left for the context menu.
    ''' </summary>
    Private Sub frmDecTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' gxMin is always 0 after hScale, so dividing by the scale factor gives logical x
        ' directly. For y, for example, scale 5 and e.Y 100 give 20, and adding gyMax (-10) gives
        ' 10.
        Dim x1 = e.X / gScaleFactorX
        Dim y1 = e.Y / gScalefactorY
        If Not e.Button = Windows.Forms.MouseButtons.Right Then
            For i = 1 To maxnode
                If ABPOMQM5.abs(x1 - nodes(i).xCenter) < 2 * recsize Then
                    If ABPOMQM5.abs(y1 + gyMax - nodes(i).yCenter) < 2 * recsize Then
                        scrollNode.Value = i : Exit Sub
                    End If
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected node together with its whole subtree, then renumbers and reconnects the
    ''' remaining nodes.
    ''' </summary>
    Private Sub cmdRemoveBranch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveBranch.Click
        Dim branchNum As Integer = scrollNode.Value, i As Integer, k As Integer, children As Integer, _
        count As Integer, pos As Integer, parent As Integer
        Dim j
        For i = 1 To maxnode
            removelist(i) = False
        Next i
        ' Walks forward over the marked nodes and marks any later node whose start node is marked;
        ' this reaches every descendant because descendants have higher indices.
        j = branchNum
        removelist(j) = True
        Do
            For i = j + 1 To maxnode
                If nodes(i).startNode = j Then removelist(i) = True
            Next i
            Do
                j = j + 1
                If j > maxnode Then Exit Do
            Loop Until removelist(j)
        Loop Until j > maxnode
        parent = nodes(branchNum).startNode : children = nodes(parent).children
        pos = nodes(branchNum).positionInParentSet
        ' The children - pos entries directly after the removed node have their position lowered
        ' by one, so later siblings stored there keep a gapless order.
        For k = branchNum + 1 To branchNum + children - pos
            nodes(k).positionInParentSet = nodes(k).positionInParentSet - 1
        Next k
        nodes(parent).children = nodes(parent).children - 1
        children = nodes(parent).children

        ' Deleting from the top down means each removal only shifts entries above it, so the lower
        ' removelist indices still line up with their nodes.
        For count = maxnode To branchNum Step -1
            If removelist(count) Then
                For k = count To maxnode - 1
                    nodes(k) = nodes(k + 1)  'copies exactly the structure
                Next k
                maxnode = maxnode - 1
            End If
        Next count

        ' endNode still holds each node's index from before the deletion; mymap sends an old index
        ' to the new one, and parent and startNode are rewritten through it.
        Dim mymap((100))
        For i = 1 To maxnode
            k = nodes(i).endNode
            mymap(k) = i
        Next i
        For i = 1 To maxnode
            nodes(i).endNode = i
            k = nodes(i).parent
            nodes(i).parent = mymap(k)
            nodes(i).startNode = mymap(k)
        Next i
        scrollNode.Maximum = maxnode
        drawGraph(False)
    End Sub

    ''' <summary>
    ''' The first click stores a copy source. A later click on a leaf rebuilds the source's subtree
    ''' under that leaf, copying node data level by level.
    ''' </summary>
    Private Sub cmdCopySubtree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopySubtree.Click
        Dim branchNum As Integer, decNode As Integer

        Dim node As Integer, parent As Integer
        decNode = copyNode
        ' In copy mode only the source is recorded; nothing in the tree changes.
        If leftx(cmdCopySubtree.Text, 4) = "Copy" Then
            copyNode = scrollNode.Value
            LabelSubTree.Text = "Subtree begins at node" & Str(copyNode)
            LabelSubTree.Visible = True
            Exit Sub
        End If
        'copy subtree starting at start node
        Dim p As Integer, j As Integer, oldmaxnode As Integer, children As Integer, k As Integer, pointj As Integer
        Dim i As Integer, pointa As Integer, newchild As Integer
        Dim startStack As Integer
        branchNum = scrollNode.Value
        Dim itemStack(100, 2) As Integer

        ' itemStack works as a queue of (source node, target node) pairs: j is the entry being
        ' read and p counts the entries still pending, including the current one.
        p = 1 : itemStack(p, 1) = copyNode : itemStack(p, 2) = branchNum

        j = 0
        While p
            j = j + 1
            pointj = itemStack(j, 1) : parent = itemStack(j, 2)
            node = pointj : oldmaxnode = maxnode : children = nodes(pointj).children
            ' Paste is offered only on a leaf, and each new target is a fresh leaf, so addBranches
            ' appends at the end and no source index moves during the copy.
            addBranches(children, parent, 0)
            node = pointj
            pointa = oldmaxnode + 1  'node number of new first child created by addBranches

            'verify correctness of oldmaxnodes+1, new first child
            i = node + 1
            ' Finds the source's first child; its siblings are read as the consecutive entries
            ' after it.
            Do
                If nodes(i).parent = pointj Then Exit Do
                i = i + 1
                If i > maxnode Then
                    MsgBox("We have a problem copying data in copy subtree routine") : Exit Sub
                End If
            Loop
            'move the data from subtree node to subtree node
            For k = 1 To children
                newchild = i + k - 1  'node to be moved to pointa
                ' The copied fields overwrite the type, name and probability that addBranches gave
                ' the new child.
                nodes(pointa).childUsed = nodes(newchild).childUsed
                nodes(pointa).cost = nodes(newchild).cost
                nodes(pointa).decisionNode = nodes(newchild).decisionNode
                nodes(pointa).endNode = pointa
                nodes(pointa).name = nodes(newchild).name
                nodes(pointa).positionInParentSet = nodes(newchild).positionInParentSet
                nodes(pointa).probability = nodes(newchild).probability
                startStack = nodes(newchild).children
                If startStack > 0 Then
                    ' A child that has children of its own is queued at the tail, j + p - 1, so
                    ' its subtree is copied in a later round.
                    p = p + 1 : itemStack(j + p - 1, 1) = newchild : itemStack(j + p - 1, 2) = pointa
                End If
                pointa = pointa + 1
            Next k
            ' The target takes the source's node type, which also decides how its new branches are
            ' labelled.
            nodes(parent).decisionNode = nodes(pointj).decisionNode

            p = p - 1
        End While

        drawGraph(False)

    End Sub


    ''' <summary>
    ''' Rolls the tree back. Leaves take their cost, event nodes take the probability-weighted sum
    ''' of their branches, and decision nodes take the best branch, keeping it in childUsed.
    ''' </summary>
    Sub compute()
        Dim myY As Integer, myY2 As Integer

        ' Decision nodes start at -2·10^30 when maximising (minmaxtog 1) or +2·10^30 when
        ' minimising, so the first branch compared always replaces the start value.
        For myY = maxnode To 1 Step -1
            nodes(myY).valueComputed = 0
            If nodes(myY).decisionNode Then
                If minmaxtog = 1 Then
                    nodes(myY).Value = -2 * 10 ^ 30
                Else
                    nodes(myY).Value = 2 * 10 ^ 30
                End If

            Else
                nodes(myY).Value = 0
            End If
            nodes(myY).childUsed = 0
            nodes(myY).sumProb = 0
        Next myY

        ' Going from the highest index down finishes every child before it is folded into its
        ' parent. The root's start node is 0, so its own fold lands in unused slot 0.
        For myY = maxnode To 1 Step -1

            If nodes(myY).children = 0 Then
                nodes(myY).Value = nodes(myY).cost
                nodes(myY).valueComputed = True
            End If

            myY2 = nodes(myY).startNode
            ' An internal child counts its value plus its branch cost; a leaf's value already
            ' equals its cost, so the cost is not added twice.
            If nodes(myY2).decisionNode Then
                If minmaxtog = 1 Then
                    If nodes(myY).children > 0 Then
                        ' The test uses >=, and children are visited from high to low index, so on
                        ' a tie the lowest-indexed child becomes childUsed.
                        If nodes(myY).Value + nodes(myY).cost >= nodes(myY2).Value Then
                            nodes(myY2).Value = nodes(myY).Value + nodes(myY).cost
                            nodes(myY2).childUsed = myY
                        End If
                    Else
                        If nodes(myY).Value >= nodes(myY2).Value Then
                            nodes(myY2).Value = nodes(myY).Value
                            nodes(myY2).childUsed = myY
                        End If
                    End If
                Else
                    If nodes(myY).children > 0 Then
                        If nodes(myY).Value + nodes(myY).cost <= nodes(myY2).Value Then
                            nodes(myY2).Value = nodes(myY).Value + nodes(myY).cost
                            nodes(myY2).childUsed = myY
                        End If
                    Else
                        If nodes(myY).Value <= nodes(myY2).Value Then
                            nodes(myY2).Value = nodes(myY).Value
                            nodes(myY2).childUsed = myY
                        End If
                    End If
                End If
            Else
                ' For example, leaves worth 100 and 50 with probabilities 0.4 and 0.6 give the
                ' event node 40 + 30 = 70; sumProb totals the probabilities.
                If nodes(myY).children = 0 Then
                    nodes(myY2).Value = nodes(myY2).Value + nodes(myY).Value * nodes(myY).probability
                Else
                    nodes(myY2).Value = nodes(myY2).Value + (nodes(myY).Value + nodes(myY).cost) * nodes(myY).probability
                End If
                nodes(myY2).sumProb = nodes(myY2).sumProb + nodes(myY).probability
            End If

        Next myY
        ' Clearing iStartEdit makes zoom changes redraw with values from now on.
        iStartEdit = False

        drawGraph(True)

    End Sub

    Private Sub DollarCheck_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DollarCheck.CheckStateChanged

        drawGraph(False)
    End Sub

    ''' <summary>
    ''' The captured bitmap is disposed on both paths, whether the dialog is cancelled or the file
    ''' is saved.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsBMP.Click

        Dim img As Bitmap = GetFormImage()
        SaveFileDialog1.Filter = "bmp|*.bmp"
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then img.Dispose() : Exit Sub
        Dim strFilename As String = SaveFileDialog1.FileName
        img.Save(strFilename, System.Drawing.Imaging.ImageFormat.Bmp)
        img.Dispose()

    End Sub


    Private Function GetFormImage() As Bitmap
        ' The menu is closed and the tree drawn again first, so neither the menu nor a blank is taken.
        ContextMenuStrip1.Close()
        Refresh()
        Application.DoEvents()
        Dim gFrmImage As Graphics = Me.CreateGraphics()
        Dim bmpFrmImage As New Bitmap(Me.ClientSize.Width, _
            Me.ClientSize.Height, gFrmImage)
        Dim g As Graphics = Graphics.FromImage(bmpFrmImage)
        ' BitBlt needs the raw device contexts; both are released before their Graphics objects
        ' are disposed.
        Dim dc1 As IntPtr = g.GetHdc()
        Dim dc2 As IntPtr = gFrmImage.GetHdc()

        BitBlt(dc1, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, _
            dc2, 0, 0, SRCCOPY)

        gFrmImage.ReleaseHdc(dc2)
        g.ReleaseHdc(dc1)
        g.Dispose()
        gFrmImage.Dispose()

        ' The caller owns the returned bitmap.
        Return bmpFrmImage

    End Function
    Private Sub CopyImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy.Click
        Dim img As Bitmap = GetFormImage()
        Clipboard.SetDataObject(img)
    End Sub

    Dim printImage As Bitmap
    Private Sub PrintImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print.Click
        ' Taken before the preview lies over the window; Mono's own preview does not print.
        printImage = GetFormImage()
        Dim previewDialog As New EnhancedPrintPreviewDialog()
        previewDialog.Width = 700
        previewDialog.Height = 600
        previewDialog.Document = PrintDocument1
        previewDialog.ShowDialog()
        ' The image is disposed only after the dialog closes, because PrintPage draws it during
        ' preview and printing.
        printImage.Dispose()
    End Sub

    ''' <summary>
    ''' Centres the captured image on the paper when it is smaller, e.g. a paper width of 850 and a
    ''' form width of 600 give an offset of 125; the image is drawn at its own size and is not
    ''' scaled.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim formWidth, formHeight, moveToX, moveToY As Int32

        formWidth = Me.ClientSize.Width
        formHeight = Me.ClientSize.Height

        With PrintDocument1.DefaultPageSettings.PaperSize
            If formWidth < .Width Then
                moveToX = CType(((.Width - formWidth) / 2), Int32)
            Else
                moveToX = 0
            End If

            If formHeight < .Height Then
                moveToY = CType(((.Height - formHeight) / 2), Int32)
            Else
                moveToY = 0
            End If

            Dim rect As New Rectangle(moveToX, moveToY, formWidth, formHeight)
            e.Graphics.DrawImage(printImage, rect)
        End With

    End Sub

    Private Sub frmNormal_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The right button opens the context menu here, which is why MouseDown skips node
            ' selection for it.
            ContextMenuStrip1.Show(e.Location)
        End If
    End Sub

    Private Sub frmDecTree_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

    End Sub

    ''' <summary>
    ''' Redraws at the new zoom: without values while editing, with values once loading is complete;
    ''' otherwise nothing is drawn.
    ''' </summary>
    Private Sub grDecZoom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grDecZoom.ValueChanged
        If iStartEdit Then
            drawGraph(False)
        ElseIf readytoload Then
            drawGraph(True)
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Values are drawn exactly when the EditDecTreeTSM menu item is visible.
        drawGraph(results.EditDecTreeTSM.Visible)
    End Sub
End Class
