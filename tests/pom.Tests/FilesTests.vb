Imports System.IO

''' <summary>Problem files through the File menu: save, open, refusal, recent files; the textbook menu.</summary>
Public Class FilesTests
    ''' <summary>
    ''' All of this class's files go under one temp folder; the shared constructor deletes and
    ''' recreates it once, so files from an earlier run cannot show up in the recent-file lists or
    ''' in folder stepping.
    ''' </summary>
    Private Shared ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "pomFilesTests")

    Shared Sub New()
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
    End Sub

    ''' <summary>File > Save (a named problem), File > Close, then open it again as the program does for a path.</summary>
    Private Shared Sub SaveCloseAndReopen(name As String)
        Dim main = pom.My.MyProject.Forms.results
        ' Edit Data comes first, so a solved problem is saved as its input data; Close must leave
        ' fName empty, so the reopen below has to load the file from disk.
        main.handleFiles32("id_editdata", 0)
        fName = Path.Combine(folder, name)
        main.SaveTSM.PerformClick()
        main.CLOSETSM.PerformClick()
        Assert.Equal("", fName)
        main.handleFiles32(Path.Combine(folder, name), -999)
    End Sub

    <Fact>
    Sub ForecastReopensWithItsMethodAndAlpha()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 6)
                   Enter({10}, {12}, {14}, {16}, {18}, {20})
                   ' Index 3 of the method list is exponential smoothing; it, alpha 0.5 and the
                   ' annotation must all come back after the reopen.
                   pom.My.MyProject.Forms.results.Combo1.SelectedIndex = 3   ' Exponential Smoothing
                   pom.My.MyProject.Forms.results.scrollTexts1.Value = 0.5D
                   pom.My.MyProject.Forms.results.AnnotationText.Text = "smoothing"
                   SaveCloseAndReopen("smooth.for")
                   ' One array compare covers each value read back: extension, submodel, method,
                   ' alpha, row count, last row name, last demand and annotation.
                   Assert.Equal(Of Object)({"FOR", 1, 3, 0.5, 6, "Past Period 6", 20.0, "smoothing"}, {yext, submodel, method, value1, nrows, yrname(6), a(6, 1), annotation})
                   Assert.Equal(3, pom.My.MyProject.Forms.results.Combo1.SelectedIndex)
                   Solve()
                   ' F2 = 10, then F = F + 0.5(A - F): 11, 12.5, 14.25, 16.125, next 18.0625.
                   Assert.Equal("18.063", Shown("next period", 1))
               End Sub)
    End Sub

    <Fact>
    Sub LinearProgramReopensWithItsObjectiveSense()
        Ui.Run(Sub()
                   ' The handler ticks Maximize in the new-problem dialog; after the reopen, both
                   ' minmaxtog = 1 and the checked option3d11 show that the sense came from the
                   ' file.
                   NewProblem("Linear Programming", "", 3, 2, Sub(c) c.option11.Checked = True)   ' Maximize
                   Enter({3, 5}, {1, 0, Nothing, 4}, {0, 2, Nothing, 12}, {3, 2, Nothing, 18})
                   SaveCloseAndReopen("wyndor.lin")
                   Assert.Equal(1, minmaxtog)
                   Assert.True(pom.My.MyProject.Forms.results.option3d11.Checked)
                   Solve()
                   ' max 3x + 5y with x <= 4, 2y <= 12, 3x + 2y <= 18: x = 2, y = 6, 36.
                   Assert.Equal({"Maximize", "2", "6", "36"}, {CStr(output1.Problem.Item(0, 0).Value), Shown("Solution", 1), Shown("Solution", 2), Shown("Solution", 4)})
               End Sub)
    End Sub

    <Fact>
    Sub SinglePeriodDecisionReopensAsItsParameters()
        Ui.Run(Sub()
                   NewProblem("Decision Analysis", "Single-Period Model", 3)
                   ' Profit, excess and shortage per unit, two blank rows, then demands 10, 20, 30
                   ' with probabilities 0.3, 0.5, 0.2: eight rows of two columns.
                   Enter({5}, {-2}, {-1}, {Nothing}, {Nothing}, {10, 0.3}, {20, 0.5}, {30, 0.2})
                   Solve()
                   ' The save happens with the solved payoff table open, so 8 rows and 0.2 in a(8,
                   ' 2) after the reopen show that the parameters were restored.
                   SaveCloseAndReopen("paper.dec")   ' Edit Data turns the payoff table back into the parameters
                   Assert.Equal(Of Object)({"DEC", 4, 8, 2, 5.0, 30.0, 0.2}, {yext, submodel, nrows, ncols, a(1, 1), a(8, 1), a(8, 2)})
                   Solve()
                   ' Profit 5, excess -2, short -1: order 20 pays 30, 100, 90 for demand 10, 20, 30,
                   ' so 0.3*30 + 0.5*100 + 0.2*90 = 77; orders 10 and 30 give 41 and 73.
                   Assert.Equal({"41", "77", "73"}, {Shown("Order 10", 4), Shown("Order 20", 4), Shown("Order 30", 4)})
               End Sub)
    End Sub

    <Fact>
    Sub LineBalanceReopensWithItsCycleTime()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Assembly Line Balancing", "", 4)
                   ' Task A takes 10 s with no predecessor, B 6 s and C 8 s after A, and D 5 s
                   ' after B and C: 29 s of work in all.
                   Enter({10}, {6, "A"}, {8, "A"}, {5, "B", "C"})
                   main.ExtraOpts2.Checked = True      ' cycle time from available time and units
                   ' cycleText1 holds the units (5) and Cycletext2 the available time (1 minute);
                   ' they are read back as albunits 5 and albtime 1.
                   main.cycleText1.Text = "5"
                   main.Cycletext2.Text = "1"
                   main.CycleTimeUnit2.Checked = True  ' minutes
                   SaveCloseAndReopen("line.bal")
                   Assert.Equal(Of Object)({"BAL", 2, 1.0, 5.0, 2, "A"}, {yext, albcyctimemethod, albtime, albunits, albcyctimeunit, yrname(1)})
                   Solve()
                   ' 60 s / 5 units = 12 s; 29 s of work needs ceil(29/12) = 3 stations; 29/36 = 80.56%.
                   Assert.Equal({"12", "3", "3", "80.56%"}, {Shown("Cycle time", 1), Shown("Min (theoretical)", 1), Shown("Actual # of stations", 1), Shown("Efficiency", 1)})
               End Sub)
    End Sub

    <Fact>
    Sub AFileThatIsNotAProblemOrIsCutShortIsRefused()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 3)
                   Enter({7}, {8}, {9})
                   SaveCloseAndReopen("good.for")
                   Dim lines = File.ReadAllLines(Path.Combine(folder, "good.for"))
                   ' cut.for is the good file less its last three lines, and notes.for is plain
                   ' text; each must be refused with the same single warning.
                   File.WriteAllLines(Path.Combine(folder, "cut.for"), lines.Take(lines.Length - 3))
                   File.WriteAllText(Path.Combine(folder, "notes.for"), "shopping list" & vbCrLf & "end")
                   For Each bad In {"cut.for", "notes.for"}
                       Ui.Messages.Clear()
                       ' After each refusal the problem that was open stays: three rows ending in
                       ' 9, both in the arrays and in the grid.
                       pom.My.MyProject.Forms.results.handleFiles32(Path.Combine(folder, bad), -999)
                       Assert.Equal({"WARNING: " & Path.Combine(folder, bad) & ": Problem with file - check name, drive doors"}, Ui.Messages)
                       Assert.Equal(Of Object)({"FOR", 3, 9.0}, {yext, nrows, a(3, 1)})
                       Assert.Equal("9", CStr(dataform.Problem.Item(1, 3).Value))
                   Next
               End Sub)
    End Sub

    <Fact>
    Sub RecentFilesListTheLastFourOpenedNewestFirst()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   Dim names = {"r1.for", "r2.for", "r3.for", "r4.for", "r5.for"}
                   ' Each save gives the same problem a new name; the five opens run from r1 to
                   ' r5, so r5 is the newest and r1 falls off a list of four.
                   For Each n In names
                       fName = Path.Combine(folder, n)
                       main.SaveTSM.PerformClick()
                   Next
                   For Each n In names
                       main.handleFiles32(Path.Combine(folder, n), -999)
                   Next
                   Dim menuShows = Function() {main.file1TSM, main.File2TSM, main.File3TSM, main.File4TSM}.Select(Function(m) m.Text).ToArray()
                   Assert.Equal({"&1 " & Path.Combine(folder, "r5.for"), "&2 " & Path.Combine(folder, "r4.for"), "&3 " & Path.Combine(folder, "r3.for"), "&4 " & Path.Combine(folder, "r2.for")}, menuShows())
                   ' Reopening the third entry moves r3 to the top and shifts the others down to
                   ' r3, r5, r4, r2, checked at positions 1, 2 and 4 of last4FilesActual.
                   main.File3TSM.PerformClick()   ' reopens r3, which moves to the top
                   Assert.Equal(Path.Combine(folder, "r3.for"), fName)
                   Assert.Equal(Path.Combine(folder, "r3.for"), last4FilesActual(1))
                   Assert.Equal(Path.Combine(folder, "r5.for"), last4FilesActual(2))
                   Assert.Equal(Path.Combine(folder, "r2.for"), last4FilesActual(4))
                   get_putINI(2)                  ' as File > Exit does before its prompt
                   ' After the write, the newest path is found in the settings under LastfileA 1.
                   Assert.Equal(Path.Combine(folder, "r3.for"), INIgetstring("Files", "LastfileA 1", ""))
               End Sub)
    End Sub

    <Fact>
    Sub TextbookMenuIsBuiltFromTheShippedFile()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   Try
                       booknumber = 2
                       main.createTextMenu()
                       ' Book 2 gives the menu its caption; clicking its chapter 4 item must open
                       ' a forecasting problem (extension FOR).
                       Assert.Equal("&HEIZER", main.TextbookmenuTSM.Text)
                       Dim chapter = MenuItem(main.TextbookmenuTSM, "CH 4: Forecasting")
                       Assert.Contains("Mod A: Decision Analysis", main.ExamplesMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                       chapter.PerformClick()
                       Assert.Equal("FOR", yext)
                       ' Every other book's items name a module of that book.
                       For Each book In {3, 4, 5}
                           booknumber = book
                           ' menutype is set before nameModules32, and the item check compares
                           ' against mmenu as nameModules32 leaves it: 2 for book 5, 3 for books 3
                           ' and 4.
                           menutype = If(booknumber = 5, 2, 3)
                           nameModules32()
                           main.createTextMenu()
                           Assert.NotEmpty(main.TextbookmenuTSM.DropDownItems)
                           For Each item As ToolStripItem In main.TextbookmenuTSM.DropDownItems
                               Assert.Contains(item.Text, mmenu)
                           Next
                       Next
                   Finally
                       ' Book 1 and menu type 1 are restored, and the module names and the menu
                       ' rebuilt, even when an assertion fails, so later tests see the usual
                       ' menus.
                       booknumber = 1
                       menutype = 1
                       nameModules32()
                       main.createTextMenu()
                   End Try
               End Sub)
    End Sub

    ''' <summary>Types the name into Mono's file dialog and presses its Open button.</summary>
    Private Shared Sub Answer(dialog As FileDialog, name As String)
        ' Reads the dialog's non-public fields by name; a missing field gives Nothing, and
        ' GetValue on it throws.
        Dim field = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)
        CType(field("fileNameComboBox"), ComboBox).Text = name
        CType(field("openSaveButton"), Button).PerformClick()
    End Sub

    <Fact>
    Sub NextAndPreviousStepThroughTheProblemsOfTheFolder()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   Dim dir = Path.Combine(folder, "steps")
                   Directory.CreateDirectory(dir)
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   ' Each file's first value is its letter's code (a 97, b 98, c 99), so a(1, 1)
                   ' tells which file is open.
                   For Each n In {"a", "b", "c"}
                       Enter({Asc(n)}, {1})
                       fName = Path.Combine(dir, n & ".for")
                       main.SaveTSM.PerformClick()
                   Next
                   Ui.Dialog = Sub(f)
                                   ' The dialog's pattern for the module lists the saved problems.
                                   Assert.Equal(3, Directory.GetFiles(dir, main.CMDialog1.Filter.Split("|"c)(1)).Length)
                                   Answer(main.CMDialog1, Path.Combine(dir, "a.for"))
                               End Sub
                   main.OPENTSM.PerformClick()
                   Assert.Equal(Of Object)({"a.for", 97.0, True}, {Path.GetFileName(fName), a(1, 1), main.NextFileTSB.Enabled})
                   main.NextFileTSB.PerformClick()
                   Assert.Equal(Of Object)({"b.for", 98.0}, {Path.GetFileName(fName), a(1, 1)})
                   main.NextFileTSB.PerformClick()
                   Assert.Equal("c.for", Path.GetFileName(fName))
                   main.PreviousTSB.PerformClick()
                   Assert.Equal(Of Object)({"b.for", 98.0}, {Path.GetFileName(fName), a(1, 1)})
                   Assert.Empty(Ui.Messages)
                   main.NextFileTSB.PerformClick()   ' c.for, the last
                   main.CLOSETSM.PerformClick()      ' Close turns Next back on
                   main.NextFileTSB.PerformClick()
                   Assert.EndsWith(": There are no more files of this type in this directory", Assert.Single(Ui.Messages))
                   main.PreviousTSB.PerformClick()   ' the one before the last
                   Assert.Equal(Of Object)({"b.for", 98.0}, {Path.GetFileName(fName), a(1, 1)})
               End Sub)
    End Sub

    <Fact>
    Sub NextFollowsProblemsSavedAsIntoANewFolder()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   Dim dir = Path.Combine(folder, "savedas")
                   Directory.CreateDirectory(dir)
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   ' Each file is named through the save dialog in a fresh folder; Next from a.for
                   ' must then find b.for there.
                   For Each n In {"a.for", "b.for"}
                       Ui.Dialog = Sub(f) Answer(main.SaveFileDialog1, Path.Combine(dir, n))
                       main.SAVEASTSM.PerformClick()
                   Next
                   main.CLOSETSM.PerformClick()
                   Ui.Dialog = Sub(f) Answer(main.CMDialog1, Path.Combine(dir, "a.for"))
                   main.OPENTSM.PerformClick()
                   main.NextFileTSB.PerformClick()
                   Assert.Equal(Path.Combine(dir, "b.for"), fName)
               End Sub)
    End Sub

    <Fact>
    Sub NextOntoACapitalisedNameSavesThatFile()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   Dim dir = Path.Combine(folder, "cases")
                   Directory.CreateDirectory(dir)
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   For Each n In {"a.for", "Beta.for"}
                       fName = Path.Combine(dir, n)
                       main.SaveTSM.PerformClick()
                   Next
                   Ui.Dialog = Sub(f) Answer(main.CMDialog1, Path.Combine(dir, "a.for"))
                   main.OPENTSM.PerformClick()
                   main.NextFileTSB.PerformClick()
                   main.SaveTSM.PerformClick()
                   ' Ordinal order puts Beta.for (B = 66) before a.for (a = 97); finding just
                   ' these two names after the save means Next opened Beta.for under its own case
                   ' and the save wrote back to it.
                   Assert.Equal({"Beta.for", "a.for"}, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
               End Sub)
    End Sub

    <Fact>
    Sub SaveAfterARefusedOpenWritesTheProblemStillOpen()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   Dim todo = Path.Combine(folder, "todo.txt")
                   File.WriteAllText(todo, "buy milk")
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   fName = Path.Combine(folder, "umbrella.for")
                   main.SaveTSM.PerformClick()
                   Ui.Dialog = Sub(f) Answer(main.CMDialog1, todo)
                   main.OPENTSM.PerformClick()
                   Assert.Equal({"WARNING: " & todo & ": Problem with file - check name, drive doors"}, Ui.Messages)
                   Enter({5})
                   main.SaveTSM.PerformClick()
                   Assert.Equal("buy milk", File.ReadAllText(todo))
                   main.handleFiles32(Path.Combine(folder, "umbrella.for"), -999)
                   Assert.Equal(5.0, a(1, 1))
               End Sub)
    End Sub

    <Fact>
    Sub ALongPathIsShortenedInTheRecentFilesList()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   Dim dir = Path.Combine(folder, "a-rather-long-folder-name", "for-problems")
                   Directory.CreateDirectory(dir)
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   ' The file sits two folders below the test folder, and the menu text puts ...
                   ' in place of those folders before the file name.
                   fName = Path.Combine(dir, "longname.for")
                   main.SaveTSM.PerformClick()
                   main.handleFiles32(fName, -999)
                   Assert.True(main.file1TSM.Available)
                   Assert.Equal("&1 " & folder & "/.../longname.for", main.file1TSM.Text)   ' the folder is /tmp/pomFilesTests
               End Sub)
    End Sub

    <Fact>
    Sub AProblemGivenAtTheStartOpensUnmodified()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Forecasting", "Time Series Analysis", 3)
                   Enter({4}, {5}, {6})
                   fName = Path.Combine(folder, "start.for")
                   main.SaveTSM.PerformClick()
                   main.CLOSETSM.PerformClick()
                   Try
                       fileNameInput = """" & Path.Combine(folder, "start.for") & """"   ' quoted, as a shell may hand it on; Load strips the quotes
                       ' Load and then VisibleChanged, as the window's first Show raises them at a start.
                       For Each handler In {"OnLoad", "OnVisibleChanged"}
                           ' OnLoad and OnVisibleChanged are protected, so they are called by
                           ' reflection, in that order, with empty event arguments.
                           GetType(Form).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {EventArgs.Empty})
                       Next
                   Finally
                       ' fileNameInput is emptied even on failure, so later events of the window
                       ' do not open start.for again.
                       fileNameInput = ""
                   End Try
                   Assert.Equal(Of Object)({Path.Combine(folder, "start.for"), "FOR", 3, 6.0}, {fName, yext, nrows, a(3, 1)})
                   Assert.Equal("6", CStr(dataform.Problem.Item(1, 3).Value))
                   ' Opening at the start must not count as an edit, so dataHasBeenModified stays
                   ' False.
                   Assert.False(dataHasBeenModified)
               End Sub)
    End Sub

    <Fact>
    Sub SavingOntoAReadOnlyFileOffersTheSaveDialog()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   fName = Path.Combine(folder, "locked.for")
                   main.SaveTSM.PerformClick()
                   ' With the file read-only, the save is refused with a message and the save
                   ' dialog is offered.
                   File.SetAttributes(fName, FileAttributes.ReadOnly)
                   ' Should the message come back, the file is made writable so that the loop ends.
                   Dim unlock As New Timer With {.Interval = 100}
                   AddHandler unlock.Tick, Sub()
                                               If Ui.Messages.Count > 0 Then File.SetAttributes(Path.Combine(folder, "locked.for"), FileAttributes.Normal)
                                           End Sub
                   unlock.Start()
                   Dim offered As String = Nothing
                   ' The handler records the offered dialog's title and closes the dialog without
                   ' choosing a file.
                   Ui.Dialog = Sub(f)
                                   offered = f.Text
                                   f.Close()
                               End Sub
                   Try
                       main.SaveTSM.PerformClick()
                   Finally
                       ' The timer is disposed even on failure, so its handler stops running in
                       ' later tests.
                       unlock.Dispose()
                   End Try
                   ' A single message shows that the refusal was reported only once.
                   Assert.Single(Ui.Messages)
                   Assert.Contains("is a read only file", Ui.Messages(0))
                   Assert.NotNull(offered)
               End Sub)
    End Sub
End Class
