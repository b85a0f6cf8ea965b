''' <summary>
''' Replaces the preview's print action so the user picks a printer and page range in a PrintDialog
''' before the document prints. On Shown, it either hooks the ToolBar's ButtonClick or swaps the
''' ToolStrip's print button for one that calls MyPrintItemClicked. Whichever branch runs clears
''' ShowCounter, so the rewiring happens once and only one branch applies.
''' </summary>
Public Class EnhancedPrintPreviewDialog
    Inherits PrintPreviewDialog
    Private ShowCounter As Boolean = True
    Private Sub myPrintPreview_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Mono's dialog has a ToolBar first instead, whose own print button (tagged 0) does nothing;
        ' its preview leaves the preview controller on the document, so printing needs a standard one.
        If ShowCounter And TypeOf Controls(0) Is ToolBar Then
            AddHandler CType(Controls(0), ToolBar).ButtonClick, Sub(s, a)
                                                                      ' Tag is boxed, so Equals(0) matches only the print
                                                                      ' button; every other button passes through
                                                                      ' untouched.
                                                                      If Not a.Button.Tag.Equals(0) Then Exit Sub
                                                                      Document.PrintController = New Printing.StandardPrintController
                                                                      MyPrintItemClicked(s, a)
                                                                  End Sub
            ' Clearing the flag here also stops the ToolStrip branch below from casting
            ' Controls(1).
            ShowCounter = False
        End If
        If ShowCounter = True Then
            Dim mytoolstrip As ToolStrip = CType(Me.Controls(1), ToolStrip)
            Dim mytoolstripItem As ToolStripItem
            mytoolstripItem = mytoolstrip.Items("printToolStripButton")
            Dim myNewToolStripItem As ToolStripItem
            With mytoolstripItem
                myNewToolStripItem = mytoolstrip.Items.Add(.Text, .Image, AddressOf MyPrintItemClicked)
                myNewToolStripItem.DisplayStyle = ToolStripItemDisplayStyle.Image
                ' Add appends the copy at the end of the strip; Insert then moves it to the first
                ' position.
                mytoolstrip.Items.Insert(0, myNewToolStripItem)
            End With
            mytoolstrip.Items.Remove(mytoolstripItem)
            ShowCounter = False
        End If
    End Sub
    Private Sub MyPrintItemClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myPrintDialog As New PrintDialog
        With myPrintDialog
            .Document = Document
            .AllowSelection = False
            .ShowNetwork = False
            .AllowCurrentPage = True
            .AllowSomePages = True
        End With
        Dim myPrintDialogResult As DialogResult
        myPrintDialogResult = myPrintDialog.ShowDialog
        myPrintDialog.Dispose()
        ' The result is read before Dispose; only OK prints, so Cancel leaves the document
        ' unprinted.
        If myPrintDialogResult = Windows.Forms.DialogResult.OK Then
            Document.Print()
        End If
    End Sub


    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'EnhancedPrintPreviewDialog
        '
        Me.ClientSize = New System.Drawing.Size(632, 647)
        Me.Name = "EnhancedPrintPreviewDialog"
        Me.ResumeLayout(False)

    End Sub
End Class
