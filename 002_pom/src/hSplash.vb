' Shows the startup splash form, which reads the license file beside the executable, sets the
' shared book and registration settings, and then either shows quick start instructions or hands
' over to the results form. On first load, Load takes the input file from the command line, calls
' setUpSplash(1) and starts a 2.5 second timer. On later loads it only centres the form over
' results. setUpSplash reads three license lines, then the Registration section of the INI file,
' and fills module-level globals such as booknumber, bookAuthor, msgTitle and Progname, which
' other forms use. The single timer tick either shows the instructions or hides the splash and
' shows results. Hiding the form can show a thank-you form once.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class hSplash

    ''' <summary>
    ''' Holds the INI section name, "Registration", which setUpSplash sets before its INIgetstring
    ''' calls.
    ''' </summary>
    Dim sect As String                              ' INI name
    '
    ' the next flag is so that the splash screen is not redisplayed when using hide or show
    '
    Dim alreadySplashed As Boolean
    ''' <summary>
    ''' Set only by setUpSplash when the university or professor name contains one of several fixed
    ''' substrings. It is cleared the first time the form becomes hidden, so the thank-you form
    ''' appears at most once.
    ''' </summary>
    Dim thankDaldania As Boolean
    '
    ' called only once
    '
    Private Sub hSplash_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Load runs each time the form is loaded, so alreadySplashed separates the first start from
    ''' later displays.
    ''' </summary>
    Private Sub hSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sArgs() As String

        Dim CMD As String
        ' GetCommandLineArgs puts the program path at index 0, so a count above 1 means a file was
        ' passed. For example, "pomqm.exe data.pom" gives fName = "data.pom".
        sArgs = System.Environment.GetCommandLineArgs()
        CMD = Environment.CommandLine
        If sArgs.Count > 1 Then
            ' the first argument after the program path becomes the input file name
            fName = sArgs(1)
            CMD = fName
            fileNameInput = fName
        End If
        ' Set to 2500 milliseconds, so the license splash stays up about two and a half seconds
        ' before Timer1_Tick runs.
        Timer1.Interval = 2500

        ' Only the first display reads the license and starts the timer. Later displays skip both,
        ' so the quick start step is not repeated.
        If alreadySplashed = False Then
            Call setUpSplash(1)             ' for Login 
            Timer1.Enabled = True
        Else
            Timer1.Enabled = False
            Try
                ' Centres the splash over the results form. The Try swallows any failure while
                ' results is not usable yet.
                Me.Left = (results.Width - Me.Width) / 2
                Me.Top = (results.Height - Me.Height) / 2
            Catch
            End Try
        End If
        alreadySplashed = True
    End Sub


    ''' <summary>
    ''' Timer1 is disabled in both branches, either here or in Load, so this handler runs its work
    ''' once after the splash delay. If no setting is stored, the default string "False" is passed
    ''' to valtf.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If valtf(INIgetstring("Splash2", "instruction", "False")) = False Then
            Me.Height = 430

            lblText.Text = "1. Select a module from the MODULE menu, the textbook menu or the Module Tree on the left. "

            lblDSsoftware.Text = "2. Go to FILE,NEW or use the New icon on the toolbar. Enter number of rows and/or " &
                "columns for the problem on the Creation screen."

            lblCopyRight.Text = "3. Enter data in table; enter any information such as method or minimize/maximize in the panel above the data "

            lblLicense.Text = "4. Press Solve (or F9 or FILE, Solve or SOLUTIONS). The SOLUTIONS menu contains additional results."
            ' Only book number 2 adds the sentence about loading textbook examples.
            If booknumber = 2 Then
                LabelTutorial.Text = LabelTutorial.Text & " Also, examples from the textbook can be loaded from either the main toolbar or the FILE menu."
            End If
            LabelTutorial.Visible = True
            lblProgname.Text = "Quick Start Instructions"
            lblHJW.Visible = False
            Label1.Visible = False
            Try
                ' The results form must be shown before BringToFront, so the instructions stay on
                ' top of it.
                results.Show()
            Catch
                MsgBox("Exception thrown")
            End Try
            Me.BringToFront()
            ' Stops further ticks. The form then stays up until ButtonClose, lblProgname or a
            ' focus loss hides or closes it.
            Timer1.Enabled = False
            CheckBox1.Visible = True
            ' The checkbox and close button are shown only in the instruction view, so the user
            ' can turn off later displays.
            ButtonClose.Visible = True

        Else     ' user selected not to see quick start instructions
            ' When the stored setting is true, the splash simply hides and control passes to
            ' results.
            Me.Hide()
            results.Show()

        End If

    End Sub

    ''' <summary>
    ''' A type of 1 gives the login-style splash with book descriptions. Any other value gives short
    ''' "Text =" lines plus printer, OS and 64/32-bit details, and shows lblversion. A failed
    ''' license check shows a message and calls Me.Close, but the rest of the method still runs.
    ''' </summary>
    Public Sub setUpSplash(ByVal type As Integer)

        Dim build As String
        Dim licenseFilename, licenseVersion As String
        Dim licenseHolder, iUni As String

        Dim iProf As String
        Dim c As Integer

        c = Len(appExeNameFull)

        ' The license path is built from appExeNameFull: leftx is given its length minus 3, then
        ' "lic" is appended. For example, "pomqm.exe" becomes "pomqm.lic".
        licenseFilename = leftx(appExeNameFull, c - 3) + "lic"
        If System.IO.File.Exists(licenseFilename) Then
            '
            ' open the license file
            ' if comment the use text parser object
            '
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(licenseFilename)
                MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                ' Fields are split on commas or on runs of two spaces. That lets a holder name
                ' with single spaces stay as one field.
                MyReader.SetDelimiters(",", "  ")
                Dim currentRow As String()
                ' the first three lines are special, line 1 has user and school, 
                ' line two app name and version and identifier
                ' line 3 has the book name
                Try
                    currentRow = MyReader.ReadFields()
                    ' name and school
                    licenseHolder = currentRow(0)
                    ' version
                    licenseVersion = currentRow(1)

                Catch ex As Exception
                    MsgBox("E0: This seems to be an incorrect license for the software. The program will close", MsgBoxStyle.OkOnly, msgTitle)
                    Me.Close()
                End Try
                If licenseVersion <> "2015v5" Then
                    MsgBox("E1: This seems to be an incorrect license for the software. The program will close", MsgBoxStyle.OkOnly, msgTitle)
                    Me.Close()
                End If

                ' line 2 whar version this license opens

                Try
                    currentRow = MyReader.ReadFields()
                Catch ex As Exception
                    MsgBox("E2:This seems to be an incorrect license for the software. The program will close", MsgBoxStyle.OkOnly, msgTitle)
                    Me.Close()
                End Try

                ' line 3 is the book name
                Try
                    currentRow = MyReader.ReadFields()
                    LicenseText = currentRow(0)
                    LicenseEdition = Val(currentRow(1))
                    LicenseBookNumber = Val(currentRow(2))
                    LicenseMyomlab = currentRow(3)
                Catch ex As Exception
                    Dim msgx As String
                    msgx = "E3: This seems to be an incorrect license for the software. The program will close."
                    MsgBox(msgx, MsgBoxStyle.OkOnly, msgTitle)
                    Me.Close()
                End Try

            End Using
            licensed = True
        Else
            MsgBox("This seems to be an unlicensed version of the POM-QM software. If you think it should be licensed please contact support@pomqm.example. The program will close.", MsgBoxStyle.OkOnly, msgTitle)
            Me.Close()
        End If


        sect = "Registration"                ' for the ini file
        ' These INI reads fall back to the license values when the keys are absent.
        booknumber = Val(INIgetstring(sect, "Booknumber", LicenseBookNumber))
        bookEdition = Val(INIgetstring(sect, "Bookedition", LicenseEdition))
        usertype = INIgetstring(sect, "Usertype", "STUDENT")
        '
        ' cheat for testing
        booknumber = LicenseBookNumber
        bookEdition = LicenseEdition
        ' All three author flags are cleared first. Book number 1, or any unmatched number, leaves
        ' them false and keeps the current results icon.
        Taylor = False
        Render = False
        Krajewski = False
        If booknumber = 2 Then
            Render = True
            bookAuthor = "Heizer/Render/Munson"
            results.Icon = frmPOMicon.Icon
        End If
        If booknumber = 3 Then
            Render = True
            bookAuthor = "Render/Stair/Hanna/Hale"
            results.Icon = frmQMicon.Icon
        End If
        If booknumber = 4 Then           ' 4
            Taylor = True
            bookAuthor = "Taylor"
            results.Icon = frmQMicon.Icon
        End If

        If booknumber = 5 Then        ' 5
            Krajewski = True
            bookAuthor = "Krajewski/Malhotra/Ritzman"
            results.Icon = frmPOMicon.Icon
        End If
        ' The splash icon follows whatever icon the book selection gave the results form.
        Me.Icon = results.Icon
        Me.Left = (My.Computer.Screen.Bounds.Size.Width - Me.Width) / 2                       ' center box on screen
        Me.Top = (My.Computer.Screen.Bounds.Size.Height - Me.Height) / 2

        lblCopyRight.Text = "Copyright " & Chr(169) & "2020" & Chr(13) _
            & "Evsanor Education Inc." & Chr(13) _
            & "or its affiliates." & Chr(13) _
            & "All rights reserved."
        lblDSsoftware.Text = "support@pomqm.example"
        Label1.Visible = True
        lblHJW.Visible = True
        If type = 1 Then       ' login screen in Take

            Select Case booknumber
                Case 1
                    lblText.Text = "For use with any Operations Management, Quantitative Methods or Management Science textbook"
                    lblProgname.Text = "POM-QM for Windows"
                Case 2
                    lblText.Text = "Distributed with " & Chr(13) & "Operations Management by Heizer, Render and Munson"
                    lblProgname.Text = "POM for Windows"
                    ' For books 2 and 5, the myomlab setting comes from the INI file and defaults
                    ' to the license value. Books 3 and 4 force it to False only in the type 1
                    ' branch.
                    myomlabWithText = valtf(INIgetstring(sect, "myomlab", LicenseMyomlab))
                Case 3
                    lblText.Text = "Distributed with " & Chr(13) & " Quantitative Analysis for Management by Render, Stair, Hanna and Hale"
                    lblProgname.Text = "QM for Windows"
                    myomlabWithText = False

                Case 4
                    lblText.Text = "Distributed with " & Chr(13) & " Management Science by Taylor"
                    lblProgname.Text = "QM for Windows"
                    myomlabWithText = False

                Case 5
                    lblText.Text = "Distributed with " & Chr(13) & " Operations Management by Krajewski, Malhotra and Ritzman"
                    lblProgname.Text = "POM for Windows"
                    myomlabWithText = valtf(INIgetstring(sect, "myomlab", LicenseMyomlab))
            End Select
        Else
            Select Case booknumber
                Case 1
                    lblText.Text = "Text = Any"
                    lblProgname.Text = "POM-QM for Windows"
                Case 2
                    lblText.Text = "Text = Heizer, Render and Munson"
                    lblProgname.Text = "POM for Windows"
                    myomlabWithText = valtf(INIgetstring(sect, "myomlab", LicenseMyomlab))
                Case 3
                    lblText.Text = "Text = Render, Stair, Hanna and Hale"
                    lblProgname.Text = "QM for Windows"
                Case 4
                    lblText.Text = "Text = by Taylor"
                    lblProgname.Text = "QM for Windows"
                Case 5
                    lblText.Text = "Text = Krajewski, Ritzman and Malhotra"
                    lblProgname.Text = "POM for Windows"
                    myomlabWithText = valtf(INIgetstring(sect, "myomlab", LicenseMyomlab))

            End Select
            lblversion.Visible = True
            Dim settings As Printing.PrinterSettings
            settings = New Printing.PrinterSettings
            ' Diagnostic details are added only for the non-login view, each on its own line
            ' through Chr(13).
            lblText.Text = lblText.Text & Chr(13) & "Printer= " & settings.PrinterName
            lblText.Text = lblText.Text & Chr(13) & " " & Environment.OSVersion.ToString
            If Environment.Is64BitOperatingSystem = True Then       ' 2019
                lblText.Text = lblText.Text & Chr(13) & "64 bit OS"
            Else
                lblText.Text = lblText.Text & Chr(13) & "32 bit OS"
            End If

        End If
        ' Progname takes the product name chosen by the Select Case above, for use elsewhere.
        Progname = lblProgname.Text

        Dim fileVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(Windows.Forms.Application.ExecutablePath)
        c = Len(appExeNameFull)
        appPath = leftx(appExeNameFull, c - 11)
        ' getProductVersion must run before programBuild is read. The build label shows only its
        ' last three characters: for example, a build of 1234 gives "234".
        Call results.getProductVersion()
        build = programBuild.ToString
        build = rightx(build, 3)

        lblversion.Text = "Version" & Str(version) & "                                        Build " & build

        msgTitle = "POMQMV5, Version" + Str(DrawDeclIOV5.version) + " Build" + build
        licenseename = INIgetstring(sect, "Username", "")
        Dim chk As String
        chk = licenseename
        ' The stored user name is lowercased and compared with a fixed list. A match shows the
        ' AutoFillData and TestBig items on the results form, and any other name hides them.
        If LCase(chk) = "jalmetec welrano" Or LCase(chk) = "hweiss" Or LCase(chk) = "test user" Or LCase(chk) = "daldania talvalor" Then
            results.AutoFillData.Visible = True
            results.TestBig.Visible = True
        Else
            results.AutoFillData.Visible = False
            results.TestBig.Visible = False
        End If
        universityName = INIgetstring(sect, "University", "")
        iUni = LCase(universityName)
        lblLicense.Text = "Licensed to" + Chr(13) + licenseename + Chr(13) + universityName
        bookname = INIgetstring(sect, "Bookname", LicenseText)
        profname = INIgetstring(sect, "Professor", "")
        iProf = LCase(profname)
        coursename = INIgetstring(sect, "Course", "")
        university = INIgetstring(sect, "University", "")
        menutype = Val(INIgetstring(sect, "Menutype", "0"))
        ' A Menutype of 0, or a missing key, falls back to the book number. For example, book 3
        ' gives menutype 3.
        If menutype = 0 Then menutype = booknumber
        usertype2 = INIgetstring(sect, "UserType", "")      ' using the official name now 8/07
        ' The MyLab label shows only when the book logic above set myomlabWithText.
        lblMyLab.Visible = myomlabWithText
        ' InStr returns a position greater than 0 when a substring is found, so any one of the
        ' three matches sets the flag.
        If InStr(iUni, "melvalia") > 0 Or InStr(iUni, "calvavik") > 0 Or InStr(iProf, "talvalor") > 0 Then
            thankDaldania = True
        End If

        If type = 3 Then

        End If

    End Sub

    ''' <summary>
    ''' The close button only hides the form, so the same instance and its alreadySplashed state
    ''' survive for later Show calls.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Call closeMe()
    End Sub
    Public Sub closeMe()
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Stores TRUE or FALSE in the Splash2 section that Timer1_Tick reads to decide whether to show
    ''' the instructions.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Dim x As String = "TRUE"
            INIputstring("Splash2", "Instruction", x)
        Else
            Dim x As String = "FALSE"
            INIputstring("Splash2", "Instruction", x)
        End If
    End Sub
    ''' <summary>
    ''' Clicking the description label blanks the splash text and restyles lblversion as a
    ''' "Tutorials" heading. It also hides the close button.
    ''' </summary>
    Private Sub lblText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblText.Click
        lblText.Text = ""
        lblDSsoftware.Text = ""
        lblCopyRight.Text = ""
        lblLicense.Text = ""
        lblProgname.Text = "POM-QM for Windows, V5"
        lblMyLab.Visible = False
        lblversion.Text = "Tutorials"
        lblHJW.Text = ""
        Label1.Text = ""
        ButtonClose.Visible = False
        lblversion.ForeColor = Color.SlateBlue
        lblversion.Font = New Font("arial", 16)

    End Sub

    ''' <summary>
    ''' Unlike ButtonClose, clicking the program name closes the form instead of hiding it.
    ''' </summary>
    Private Sub lblProgname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProgname.Click
        Me.Close()
    End Sub

    Private Sub hSplash_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' The splash hides itself on focus loss only after the results form has been opened, so it
        ' is not lost before then.
        If ResultsHasBeenOpened Then
            Me.Hide()
        End If
    End Sub

    Private Sub hSplash_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub hSplash_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Runs on every visibility change but acts only on hiding. sender is late-bound here, and
        ' the thank-you form is shown once, then the flag is cleared.
        If sender.visible = False Then
            If thankDaldania Then
                Dim tx As String = "I am extremely grateful to your Professor, Daldania Talvalor, and " &
                    "his students, especially from Spring 2015 and Fall 2015, for their help in the development of this software."
                DaldaniaTalvalor.Show()
                thankDaldania = False
            End If

        End If
    End Sub

    Private Sub picMyomlab_Click(sender As System.Object, e As System.EventArgs)

    End Sub
End Class
