''' <summary>
''' Lets the user pick one tutorial topic with radio buttons, then either play its video from the
''' local tutorials folder or open it on the web. Both launch handlers map the same set of checked
''' buttons to a target and hand it to the shell with Process.Start. The web handler also opens a
''' YouTube search. On load the form centres itself over the `results` form, and Button1 closes it.
''' </summary>
Public Class frmTutorials

    Private Sub btnMP4Player_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMP4Player.Click

        Dim result As String

        ' Select Case True runs the first Case whose Checked is True. If several buttons were
        ' checked at once, the one listed earliest here would win.
        Select Case True
            Case RadioButton1.Checked       ' screencomponents
                result = "ScreenComponents.mp4"
            Case RadioButton2.Checked       ' modules
                result = "modules.mp4"
            Case RadioButton3.Checked       ' sample problem
                result = "sampleproblem3.mp4"
            Case RadioButton4.Checked       ' graphs
                result = "graphs.mp4"
            Case RadioButton5.Checked       ' copy and paste
                result = "copyandpaste.mp4"
            Case RadioButton16.Checked       ' paste from myomlab copy and paste
                result = "pastefrommyomlab.mp4"
            Case RadioButton6.Checked       ' mainmenu
                result = "mainmenu.mp4"
            Case RadioButton7.Checked       ' format toolbar
                result = "formattoolbar.mp4"
            Case RadioButton8.Checked       ' user preferences
                result = "userOptions.mp4"
            Case RadioButton12.Checked      ' Stepping Form LP problem
                result = "steppingLP.mp4"
            Case RadioButton13.Checked      ' Stepping transportation
                result = "SteppingTrans.mp4"
            Case RadioButton14.Checked      ' NOrmal distribution
                result = "NormalDistribution.mp4"

        End Select

        ' The file name is appended to the result of pathname on the startup folder plus
        ' "tutorials\". An unchecked topic therefore fails later, when the file is opened.
        result = pathname(Application.StartupPath) & "tutorials\" & result
        ' Starting a file path lets the shell open the .mp4 with whatever program is associated
        ' with that extension.
        System.Diagnostics.Process.Start(result)
    End Sub

    Private Sub btnYouTube_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYouTube.Click

        Dim result As String

        Select Case True
            Case RadioButton1.Checked       ' screencomponents
                result = "https://tutorials.example/screencomponents"
            Case RadioButton2.Checked       ' modules
                result = "https://tutorials.example/modules"
            Case RadioButton3.Checked       ' sample problem
                result = "https://tutorials.example/sampleproblem"
            Case RadioButton4.Checked       ' graphs
                result = "https://tutorials.example/graphs"
            Case RadioButton5.Checked       ' copy and paste
                result = "https://tutorials.example/copyandpaste"
            Case RadioButton6.Checked       ' mainmenu
                result = "https://tutorials.example/mainmenu"
            Case RadioButton7.Checked       ' format toolbar
                result = "https://tutorials.example/formattoolbar"
            Case RadioButton8.Checked       ' user preferences
                result = "https://tutorials.example/useroptions"
            Case RadioButton12.Checked      ' Stepping Form LP problem
                result = "https://tutorials.example/steppinglp"
            Case RadioButton13.Checked      ' Stepping transportation
                result = "https://tutorials.example/steppingtrans"
            Case RadioButton14.Checked      ' NOrmal distribution
                result = "https://tutorials.example/normaldistribution"
            Case RadioButton16.Checked      ' Paste from Myomlab
                result = "https://tutorials.example/pastefrommylab"

        End Select
        ' The chosen topic page opens first; the generic search below opens afterwards in a second
        ' browser target.
        System.Diagnostics.Process.Start(result)

        ' launch youtube search for pom for windows tutorials
        System.Diagnostics.Process.Start("https://www.youtube.com/results?search_query=pom+for+windows")

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmTutorials_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centres horizontally over results: with results.Left 100, results.Width 800 and Me.Width
        ' 400, Left becomes 100 + 200 = 300. The Double from "/" is converted to the integer Left.
        Me.Left = results.Left + (results.Width - Me.Width) / 2
        ' The same centring applies vertically, using Top and Height.
        Me.Top = results.Top + (results.Height - Me.Height) / 2
    End Sub
End Class
