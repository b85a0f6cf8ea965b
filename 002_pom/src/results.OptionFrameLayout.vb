' Lays out the option group boxes of the results form in one row across the top.
' setFramesSizePosition counts the visible boxes, gives each one a shared width capped at 300, and
' places them left to right in an order chosen by yext, method, submodel and Krajewski. It then
' shows the boxes that are enabled. frameMove is a small helper that sets one box's position. The
' whole pass runs twice, so flags changed late in the first pass are used when the second pass
' counts and places the boxes.
Option Explicit On
Imports System.Math

Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets position only, never size. It is used to put frames3 just right of Frames6, on
    ''' Frames2's top edge.
    ''' </summary>
    Public Sub frameMove(ByVal f As Windows.Forms.GroupBox, ByVal leftf As Integer, ByVal topf As Integer)
        f.Left = leftf
        f.Top = topf
    End Sub

    Public Sub setFramesSizePosition()
        Dim Width, Last As Object
        Dim numFrames As Integer
        Dim f As Windows.Forms.GroupBox
        Dim dummy As Object

        ' Runs twice because the first pass changes Visible and Enabled flags (Frames9 shown,
        ' Frames5 disabled, enabled boxes shown). The second pass then counts and places the boxes
        ' with those settled flags.
        For dummy = 1 To 2
            If yext <> "BAL" Then frames3.Enabled = False
            numFrames = 0
            If Frames0.Visible Then numFrames = numFrames + 1
            If Frames1.Visible Then numFrames = numFrames + 1
            If Frames2.Visible Then numFrames = numFrames + 1
            If frames3.Visible Then numFrames = numFrames + 1
            If Frames4.Visible Then numFrames = numFrames + 1
            If Frames5.Visible Then numFrames = numFrames + 1
            If Frames6.Visible Then numFrames = numFrames + 1
            If Frames7.Visible Then numFrames = numFrames + 1
            If frames8.Visible Then numFrames = numFrames + 1
            If Frames9.Visible Then numFrames = numFrames + 1
            If Frame1.Visible Then numFrames = numFrames + 1
            ' Each visible box gets an equal share of the panel. For example, a 1000-wide panel
            ' with 4 visible boxes gives 250 each.
            Width = extraDataPanel.Width / numFrames
            ' And binds tighter than Or here, so "AGG" always uses a third of the form width,
            ' while "INV" does so only when submodel is 6.
            If (yext = "AGG" Or yext = "INV" And submodel = 6) Then Width = Me.Width / 3
            If yext = "FOR" And (method >= 7) And (method < 10) Then Width = Me.Width / 5
            If yext = "PRO" And Submodel = 3 And Krajewski Then Width = Me.Width / 5
            ' The cap also applies to the form-based widths above. A panel of 1000 split among 3
            ' boxes gives 333, which is cut to 300.
            If Width > 300 Then Width = 300
            ' Width is an Object holding a Double, so a fractional share is rounded when it is
            ' assigned to each box's integer Width.
            frame1.Width = Width
            Frames0.Width = Width
            Frames1.Width = Width
            Frames2.Width = Width
            frames3.Width = Width
            Frames4.Width = Width
            Frames5.Width = Width
            Frames6.Width = Width
            Frames7.Width = Width
            frames8.Width = Width
            Frames9.Width = Width

            ' For "FOR" with method 8 or 9, the fixed left-to-right order is Frames2, Frames4,
            ' Frames1, Frames0.
            If yext = "FOR" And method >= 8 And method < 10 Then
                Frames2.Left = 0 ' DrawDecl
                Frames4.Left = Frames2.Width 'Frames3
                Frames1.Left = Frames4.Left + Frames4.Width 'Weather
                Frames0.Enabled = True
                Frames0.Left = Frames1.Left + Frames1.Width
            ElseIf yext = "FOR" And method = 7 Then ' Krajewski and Smith
                Frames2.Left = 0 ' DrawDecl
                Frames4.Left = Frames2.Width 'Frames3
                Frames1.Left = Frames4.Left + Frames4.Width 'Weather
                Frames9.Enabled = True
                If Krajewski Then
                    Frames9.Left = Frames1.Left + Frames1.Width 'K-S parms
                Else
                    Frames1.Enabled = False
                    Frames9.Left = Frames4.Left + Frames4.Width 'K-S parms
                End If
                frame1.Left = Frames9.Left + Frames9.Width 'FlowDist
                Frames9.Top = 0
            Else
                Frames2.Left = 0 ' DrawDecl
                ' Last tracks the running right edge and adds a width only for enabled boxes, so a
                ' disabled box's slot is reused. For example, with Frames2 at 300, 300 wide and
                ' enabled, and Frames4 disabled, both Frames4 and Frames5 start at 600.
                If Frames1.Enabled And Frames2.Enabled Then Frames2.Left = Frames1.Width
                Last = Frames2.Left
                If Frames2.Enabled Then Last = Last + Frames2.Width
                Frames4.Left = Last
                Last = Frames4.Left
                If Frames4.Enabled Then Last = Last + Frames4.Width
                Frames5.Left = Last  'Frames4
                Last = Frames5.Left
                If Frames5.Enabled Then Last = Last + Frames5.Width
                Frames6.Left = Last  'Frames5
                ' frames3 goes after Frames6 even when Frames6 is disabled.
                frameMove(frames3, Frames6.Left + Frames6.Width, Frames2.Top) 'shownPN
                If Frames0.Enabled Then Frames0.Left = Last 'Weather/canopy
            End If
            If Frames1.Enabled Then
                ' Each option takes 95% of the room right of its own left offset. In a 300-wide
                ' box, a left offset of 20 gives a width of 266.
                option3d11.Width = CInt((Frames1.Width - option3d11.Left) * 0.95)
                option3D12.Width = CInt((Frames1.Width - option3D12.Left) * 0.95)
            End If
            If Frames2.Enabled Then Combo1.Width = CInt(0.9 * Frames2.Width)
            If Frames6.Enabled Then ComboTimeUnit.Width = CInt(0.9 * Frames6.Width)

            ' After the Enabled checks below, frames8 and Frames9 end up visible exactly when they
            ' are enabled.
            frames8.Visible = False ' disable flow dist frame since current results window is super wide
            Frames9.Visible = False ' disable s.s. distr frame
            Dim dummy1 = frames8.Enabled
            Dim dummy2 = Frames9.Enabled
            If Frames0.Enabled Then Frames0.Visible = True
            If Frames1.Enabled Then Frames1.Visible = True
            If Frames2.Enabled Then Frames2.Visible = True

            If frames3.Enabled Then frames3.Visible = True
            If Frames4.Enabled Then Frames4.Visible = True
            If Frames5.Enabled Then Frames5.Visible = True
            If Frames6.Enabled Then Frames6.Visible = True
            If Frames7.Enabled Then Frames7.Visible = True
            If frames8.Enabled Then frames8.Visible = True
            If Frames9.Enabled Then Frames9.Visible = True
            ' Only Frames0 is moved in this case. The other boxes keep the positions set by the
            ' earlier method-specific branch.
            If yext = "FOR" And (method >= 7) And (method < 10) Then ' Flow distribution and time distribution in columns
                Frames0.Left = Frames1.Left + Frames1.Width
                Last = Frames0.Left + Frames0.Width
                Frames0.Top = 0
            Else
                ' Every box is placed in a fixed order. A hidden box still gets Left = Last but
                ' adds no width, so the next visible box takes the same spot. These positions
                ' replace those from the general branch above.
                Last = 0
                f = Frames1
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width

                f = Frames2
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width

                f = frames3
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width

                f = Frames4
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width

                f = Frames5
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width

                f = Frames6
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width

                f = frames8
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width

                f = Frames9
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width
                f = Frames0
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width

                f = frame1
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width

                f = Frames7
                f.Top = 0
                f.Left = Last
                If f.Visible Then Last = Last + f.Width
            End If

            ' This is set after placement, so in the first pass it adds Frames9 to the second
            ' pass's visible count.
            If yext = "FOR" And submodel = 1 And method = 7 Then Frames9.Visible = True
            ' Only the second pass sees this. There, Frames5's width is left out of Last in the
            ' general branch and Frames5 is not forced visible, but a Frames5 already shown stays
            ' shown.
            If yext = "QUA" And submodel >= 4 And submodel <= 6 And nrows = 1 Then Frames5.Enabled = False

        Next dummy
    End Sub
End Class
