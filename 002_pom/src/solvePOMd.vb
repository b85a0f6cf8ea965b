Partial Module solvePOM
    Dim iR(), xlastMadeHere, xMadehere As Object


    Public Sub aggFillRow(ByVal i, ByVal i2, ByVal i3, ByVal iR, ByVal iR1, ByVal xneed, ByVal itype) 'puts data into rows of agg
        'Put the data into the proper cells in the agg matrix
        'col5 is Regular hrs, 6 is regular over capacity, 7  4hour OT, 8 OT30, 9 spend more
        If itype = 2 Then
        Else
            aggans(i, 5) = xneed
            If noRegTimeCapacity = False Then
                ' Each tier is capped at its capacity and the remainder spills to the next: need
                ' 120, regular cap 100, next cap 15 gives 100, 15, 5.
                If aggans(i, 5) > DrawDeclIOV5.a(i, 2) Then
                    aggans(i, 5) = DrawDeclIOV5.a(i, 2)
                    xneed = xneed - aggans(i, 5)
                    aggans(i, 5 + i2) = xneed
                    If aggans(i, 5 + i2) > DrawDeclIOV5.a(i, 2 + i2) Then
                        aggans(i, 5 + i2) = DrawDeclIOV5.a(i, 2 + i2)
                        xneed = xneed - aggans(i, 5 + i2)
                        aggans(i, 5 + i3) = xneed
                        If aggans(i, 5 + i3) > DrawDeclIOV5.a(i, 2 + i3) Then
                            aggans(i, 5 + i3) = DrawDeclIOV5.a(i, 2 + i3)
                        End If
                    End If
                End If
            End If
        End If
        Dim temptot3, excess3 As Object
        temptot3 = 0
        For zz = 5 To 7 'this adds total
            temptot3 = temptot3 + aggans(i, zz)
        Next
        xMadehere = aggans(i, 5)
        ' Row i-1 must hold the prior inventory (col 8) and backorder (col 9). With minmaxtog = 2
        ' the backorder is added back, so unmet demand is not carried.
        excess3 = temptot3 + aggans(i - 1, 8) - aggans(i - 1, 9) - DrawDeclIOV5.a(i, 1)
        If minmaxtog = 2 Then
            excess3 = excess3 + aggans(i - 1, 9)
        End If
        If excess3 > 0 Then
            aggans(i, 8) = excess3
            aggans(i, 9) = 0
        Else
            aggans(i, 9) = -excess3
            aggans(i, 8) = 0
        End If
        If i = 1 Then
            ' When a(9,7) is 0, period 1 shows no change.
            If DrawDeclIOV5.a(9, 7) = 0 Then xlastMadeHere = xMadehere Else xlastMadeHere = DrawDeclIOV5.a(9, 7)
        End If
        ' Only regular time (col 5) drives the change.
        Dim tdiff As Object = xMadehere - xlastMadeHere
        'need horizon.drill.ini.wip{c}.act at time t=1 for all c
        If tdiff > 0 Then
            aggans(i, 10) = tdiff
        Else
            aggans(i, 11) = -tdiff
        End If
        xlastMadeHere = xMadehere
        For zz = 5 To 11 'this adds total
            ' iR sums units; iR1 sums units weighted by a(i,7).
            aggans(iR, zz) = aggans(iR, zz) + aggans(i, zz)
            aggans(iR1, zz) = aggans(iR1, zz) + aggans(i, zz) * DrawDeclIOV5.a(i, 7)
        Next

    End Sub

End Module
