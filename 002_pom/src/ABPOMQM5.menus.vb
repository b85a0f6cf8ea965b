Partial Module ABPOMQM5
    ''' <summary>
    ''' Fills mmenu for the MODULE menu and the module tree. From index 2 come the module captions
    ''' in alphabetical order: all of them for menutype 1, the POM list for 2 and 5, the QM list
    ''' for 3 and 4 (the book numbers that default to those lists). A separator and the three
    ''' Display commands follow. getExtension turns each caption back into its yext; books 2 and 5
    ''' word some captions the way setModule32 looks them up.
    ''' </summary>
    Public Sub nameModules32()
        ' The first letter marks the lists: P the POM list, Q the QM list, B both.
        Dim list() As String = {"P Aggregate Planning", "P Assembly Line Balancing", "B Assignment",
            "B Breakeven Analysis", "P Capital Investment", "B Decision Analysis", "P Factor Rating",
            "B Forecasting", "Q Game Theory", "Q Goal Programming", "B Integer and Mixed Integer Programming",
            "B Inventory", "P Job Shop Scheduling", "P Layout", "P Learning Curves", "B Linear Programming",
            "P Location", "P Lot Sizing", "Q Markov Analysis", "P Material Requirements Planning",
            "Q Networks", "P Productivity", "B Project Management (PERT/CPM)", "B Quality Control",
            "P Reliability", "B Simulation", "B Statistics", "B Transportation", "B Waiting Lines",
            "P Work Measurement"}
        ' Book 5 wording, as pairs of the usual caption and this edition's.
        Dim book5() As String = {"Assembly Line Balancing", "Line Balancing", "Capital Investment", "Financial Analysis",
            "Factor Rating", "Preference Matrix", "Job Shop Scheduling", "Scheduling",
            "Transportation", "Transportation Method (Location)", "Work Measurement", "Measuring Work"}
        Dim names As New List(Of String) From {"", ""}
        Dim shown As String = If(menutype = 3 Or menutype = 4, "QB", "PB")
        Dim i As Integer
        For Each item As String In list
            If menutype = 1 Or InStr(shown, leftx(item, 1)) > 0 Then names.Add(Mid(item, 3))
        Next
        If booknumber = 5 Then
            For i = 0 To UBound(book5) Step 2
                If names.Contains(book5(i)) Then names(names.IndexOf(book5(i))) = book5(i + 1)
            Next i
            names.AddRange({"Acceptance Sampling", "Transportation Method (Production Planning)"})
            names.Sort(2, names.Count - 2, Nothing)
        End If
        ' Book 2 calls mixed integer programming "Lin Prog"; it must follow Linear Programming,
        ' which setModule32 finds by the prefix "LIN".
        If booknumber = 2 AndAlso names.Remove("Integer and Mixed Integer Programming") Then
            names.Insert(names.IndexOf("Linear Programming") + 1, "Lin Prog - Integer and Mixed Integer")
        End If
        names.AddRange({"-", "Display ALL Modules", "Display POM Modules", "Display QM Modules"})
        mmenu = names.ToArray()
    End Sub
End Module
