' Builds the result grids on output5 and output6 for the problem type in yext: each routine sizes
' its grid with ssCreate, names columns, blocks input, then calls loadRowOutput5 or
' loadRowOutput6. readytoload5 and readytoload6 stay False while the grid is reshaped and are set
' True just before that call. Column names set inside each case become header text in a shared
' final loop.
Partial Module output23456
    Sub createresults5()
        Static restart As Object
        Dim i, nc, nr As Object
        Dim mygrid As DataGridView = output5.Problem

        If restart = 1 Then Exit Sub

        output5.lblTitle.Text = ""

        readytoload5 = False
        Select Case yext
            Case "DEC"
                ' Column 0 holds Hurwicz Value and columns 1 to nrows take yrname, with a fixed
                ' 101 rows.
                nc = nrows + 1
                nr = 101
                ssCreate(mygrid, nr, nc)
                ssSetGridSizes(output5.Problem, 1.0, 0.0, 0)
                ssAllowInput(mygrid, 0)
                readytoload5 = True

                output5.Problem.Refresh()
                mygrid.Columns(0).Name = "Hurwicz Value"

                For i = 1 To nrows
                    mygrid.Columns.Item(i).name = yrname(i)
                Next i
            Case "LIN"
                ABPOMQM5.nc = ncols + 1
                ' Width is ncols + 1 unless nrows exceeds ncols - 2; with nrows = 5 and ncols = 4
                ' it becomes 8, and the rows total nrows + ncols + 6, here 15.
                If nrows > ncols - 2 Then ABPOMQM5.nc = nrows + 2 + 1
                ssCreate(mygrid, nrows + 3 + ncols + 2 + 1, ABPOMQM5.nc)
                ssSetGridSizes(output5.Problem, 1.0, 0.0, 0)
                readytoload5 = True
                output5.Problem.Refresh()

            Case "GAM"
                ssCreate(mygrid, nrows + ncols + 2, 2)
                ssColumnforeColor(mygrid, 1, solClranswer)


            Case "TRA"
                ' One row fewer than nrows, given back when dummyrow is set; dummycol adds a
                ' column the same way.
                nr = nrows - 1
                nc = ncols
                If dummyrow Then nr += 1
                If dummycol Then nc += 1
                ssCreate(mygrid, nr, nc)
                ssSetGridSizes(mygrid, 0.0, 0.0, 0)

                ' Column 0 keeps its name and colour; columns from 1 take ycname at the same
                ' index.
                For i = 1 To mygrid.ColumnCount - 1
                    mygrid.Columns.Item(i).name = ycname(i)
                    ssColumnforeColor(mygrid, i, solClranswer)
                Next i

        End Select

        ssSetGridSizes(output5.Problem, 1.0, 0.0, 0)
        ssAllowInput(mygrid, 0)

        ' GAM and LIN name no columns, so their headers show the names the columns already carry.
        For i = 0 To mygrid.ColumnCount - 1
            mygrid.Columns.Item(i).headertext = mygrid.Columns.Item(i).name
        Next i

        readytoload5 = True
        output5.Problem.Refresh()
        loadRowOutput5()
    End Sub

    Sub createresults6()
        Static restart As Object
        Dim i As Object
        Dim mygrid As DataGridView = output6.Problem

        If restart = 1 Then Exit Sub

        output6.lblTitle.Text = ""

        readytoload6 = False
        ssAllowInput(mygrid, 0)

        Select Case yext

            Case "TRA"
                ssCreate(mygrid, tr_listcount, 5)
                ssSetGridSizes(mygrid, 0.0, 0.0, 0)
                For i = 1 To mygrid.ColumnCount() - 1
                    ssColumnforeColor(mygrid, i, solClranswer)
                Next i


                ' Names go by index, so Shipment sits in column 2 ahead of Cost per unit in column
                ' 3.
                mygrid.Columns(0).name = "From"
                mygrid.Columns(1).name = "To"
                mygrid.Columns(3).name = "Cost per unit"
                mygrid.Columns(2).name = "Shipment"
                mygrid.Columns(4).name = "Shipment cost"
        End Select

        ssSetGridSizes(output6.Problem, 1.0, 0.0, 0)
        ssAllowInput(mygrid, 0)
        For i = 0 To mygrid.ColumnCount - 1
            mygrid.Columns.Item(i).headertext = mygrid.Columns.Item(i).name
        Next i


        readytoload6 = True
        output6.Problem.Refresh()


        loadRowOutput6()
    End Sub

End Module
