Imports System.Drawing.Drawing2D
Imports JRActiveSizer

''' <summary>
''' The library as a host program uses it: a shown form with a few controls and one Sizers.
''' With the defaults the marker reaches 5 px past the control and the toolbar strip is 16 px,
''' so b1 at (100, 100), 80 x 40, gets a frame at (95, 79), 90 x 66, split 30 x 17 per cell.
''' </summary>
Public Class SizersTests
    ''' <summary>
    ''' The Sizers under test; Ui.Run empties the shared registry after each test.
    ''' </summary>
    Private s As Sizers
    ''' <summary>
    ''' b1 has fixed bounds that the frame numbers rest on; t1 and l1 keep their default sizes, and
    ''' l1 is often left unregistered so that refusals can be checked.
    ''' </summary>
    Private b1, t1, l1 As Control

    Private Sub Host()
        s = New Sizers
        Dim f As New Form With {.Width = 600, .Height = 400}
        b1 = New Button With {.Name = "b1", .Left = 100, .Top = 100, .Width = 80, .Height = 40}
        t1 = New TextBox With {.Name = "t1", .Left = 300, .Top = 100}
        l1 = New Label With {.Name = "l1", .Left = 100, .Top = 250}
        f.Controls.AddRange({b1, t1, l1})
        ' Shown, as a host's form would be, before anything is registered.
        f.Show()
    End Sub

    <Fact>
    Sub RegisterWithAndWithoutStyleAndLookUp()
        Ui.Run(Sub()
                   Host()
                   s.RegControl(b1)
                   Dim st As StyleSettings
                   ' Only the fields flagged in Change are taken from st, so SnapY 3 is set here
                   ' but not flagged.
                   st.Change = ChangeStyle.SnapX
                   st.SnapX = 7
                   st.SnapY = 3
                   s.RegControl(t1, st)

                   ' b1, registered without a style, gets the defaults: a 5 px marker, with the
                   ' right button as the toggle.
                   Assert.Equal(5L, s.Style(b1).MarkerSize)
                   Assert.Equal(MouseButtons.Right, s.Style(b1).MouseAction)
                   Assert.Equal(7L, s.Style(t1).SnapX)
                   ' The unflagged SnapY stays at the default 10, not 3.
                   Assert.Equal(10L, s.Style(t1).SnapY)
                   Assert.Null(s.SizeableControls(l1))

                   Dim first As SizeCtl = s.SizeableControls(b1)
                   ' A new Button that shares b1's name is still added as a second entry.
                   s.RegControl(New Button With {.Name = "b1"})
                   Assert.Equal(2, s.SizeableControls.Count)
                   ' Looking up b1 still returns its first marker, not the newer one.
                   Assert.Same(first, s.SizeableControls(b1))

                   ' a second instance keeps the first one's registrations
                   Dim other As New Sizers
                   ' Lookups go through the shared registry, so another Sizers finds b1's marker.
                   Assert.Same(first, other.SizeableControls(b1))
                   ' The right click reaches that same shared marker and shows it.
                   Ui.MouseDown(b1, MouseButtons.Right)
                   Assert.True(first.Visible)
               End Sub)
    End Sub

    <Fact>
    Sub MouseActionButtonTogglesTheMarker()
        Ui.Run(Sub()
                   Host()
                   s.RegControl(b1)
                   ' Left is not the default mouse action, so the marker stays hidden.
                   Ui.MouseDown(b1, MouseButtons.Left)
                   Assert.False(s.SizeableControls(b1).Visible)

                   Ui.MouseDown(b1, MouseButtons.Right)
                   Dim frame As Control = Ui.Overlay(b1)
                   Assert.True(s.SizeableControls(b1).Visible)
                   Assert.False(b1.Enabled)
                   ' Frame: 100 - 5 = 95 across, 100 - 5 - 16 = 79 down, 80 + 10 = 90 wide and 40
                   ' + 10 + 16 = 66 tall.
                   Assert.Equal(New Rectangle(95, 79, 90, 66), frame.Bounds)
                   ' The five default toolbar items sit along the top at these offsets.
                   Assert.Equal({0, 16, 24, 40, 56}, Ui.Items(frame).Select(Function(p) p.Left).ToArray())

                   Ui.MouseDown(b1, MouseButtons.Right)
                   Assert.False(s.SizeableControls(b1).Visible)
                   Assert.True(b1.Enabled)
                   ' Hiding the marker also takes its frame off the parent, so a later Overlay
                   ' finds a newly built one.
                   Assert.DoesNotContain(frame, b1.Parent.Controls.Cast(Of Control)())

                   ' a control narrower than the toolbar gets a frame as wide as the toolbar
                   b1.Width = 40
                   Ui.MouseDown(b1, MouseButtons.Right)
                   ' 40 + 2 * 5 = 50 is widened to 72, so all five toolbar items still fit.
                   Assert.Equal(72, Ui.Overlay(b1).Width)
                   Assert.Equal(5, Ui.Items(Ui.Overlay(b1)).Length)
               End Sub)
    End Sub

    <Fact>
    Sub ShowingOneMarkerHidesTheOthersUnlessMultiselect()
        Ui.Run(Sub()
                   Host()
                   s.RegControl(b1)
                   s.RegControl(t1)
                   Ui.MouseDown(b1, MouseButtons.Right)
                   Ui.MouseDown(t1, MouseButtons.Right)
                   ' Without multiselect, showing t1's marker hid b1's.
                   Assert.False(s.SizeableControls(b1).Visible)
                   Assert.True(s.SizeableControls(t1).Visible)

                   s.Multiselect = True
                   Ui.MouseDown(b1, MouseButtons.Right)
                   Assert.True(s.SizeableControls(b1).Visible)
                   Assert.True(s.SizeableControls(t1).Visible)
               End Sub)
    End Sub

    <Fact>
    Sub HandlesResizeInSnapStepsAndKeepTheFarEdge()
        Ui.Run(Sub()
                   Host()
                   Dim events As New List(Of String)
                   ' Records each xResized as name, width, height, moved flag, left and top.
                   AddHandler s.xResized, Sub(c, w, h, moved, l, t) events.Add(String.Join(",", c.Name, w, h, moved, l, t))
                   s.RegControl(b1)
                   s.SizeableControls(b1).Visible = True

                   ' right handle: 15 px is no snap step, 20 px is
                   Ui.Drag(Ui.Overlay(b1), 80, 41, New Size(15, 0), New Size(20, 0))
                   Assert.Equal({"b1,100,40,False,100,100"}, events)

                   ' a target under 5 px is refused
                   Ui.Drag(Ui.Overlay(b1), 100, 41, New Size(-100, 0))
                   Assert.Equal(100, b1.Width)
                   Assert.Single(events)

                   ' left and top handles shift Left and Top so the right and bottom edges stay
                   Ui.Drag(Ui.Overlay(b1), 5, 18, New Size(-10, -20))
                   Assert.Equal("b1,110,60,True,90,80", events.Last())
                   Assert.Equal(New Rectangle(90, 80, 110, 60), b1.Bounds)
               End Sub)
    End Sub

    <Fact>
    Sub FrameCentreMovesAndTheEndingClickKeepsTheMarker()
        Ui.Run(Sub()
                   Host()
                   Dim moved As String = Nothing
                   ' Records each xMoved as name, left and top.
                   AddHandler s.xMoved, Sub(c, l, t) moved = String.Join(",", c.Name, l, t)
                   s.RegControl(b1)
                   s.SizeableControls(b1).Visible = True
                   Dim frame As Control = Ui.Overlay(b1)

                   ' (45, 41) is the frame's centre; moving 20, 10 puts b1 at (120, 110) and the
                   ' frame the same distance on, at (115, 89).
                   Ui.Drag(frame, 45, 41, New Size(20, 10))
                   Assert.Equal("b1,120,110", moved)
                   Assert.Equal(New Point(115, 89), frame.Location)

                   ' The click that ends a drag leaves the marker shown; only a later click hides
                   ' it.
                   Ui.Raise(frame, "OnClick", EventArgs.Empty)
                   Assert.True(s.SizeableControls(b1).Visible)
                   Ui.Raise(frame, "OnClick", EventArgs.Empty)
                   Assert.False(s.SizeableControls(b1).Visible)
               End Sub)
    End Sub

    <Fact>
    Sub ToolbarClicksAndCustomToolboxes()
        Ui.Run(Sub()
                   Host()
                   Dim keys As New List(Of String)
                   AddHandler s.xToolBox_Clicked, Sub(c, k) keys.Add(c.Name & ":" & k)
                   s.RegControl(b1)
                   s.RegControl(t1)
                   s.SizeableControls(b1).Visible = True
                   ' Default item 2 reports the key "copy" through xToolBox_Clicked, together with
                   ' the marked control.
                   Ui.Raise(Ui.Items(Ui.Overlay(b1))(2), "OnClick", EventArgs.Empty)
                   Assert.Equal({"b1:copy"}, keys)

                   Dim box As New Toolbox
                   box.Add(New Bitmap(16, 16), 0, "k1", "tip1")
                   box.Add(New Bitmap(16, 16), 20, "k2", "tip2")
                   ' Given without a control, the toolbox rebuilds b1's shown frame with the two
                   ' items.
                   s.CreateCustomToolbox(box)
                   Dim frame As Control = Ui.Overlay(b1)
                   Assert.Equal({0, 16}, Ui.Items(frame).Select(Function(p) p.Left).ToArray())
                   ' Here the strip is 20 px rather than 16: 40 + 10 + 20 = 70.
                   Assert.Equal(40 + 10 + 20, frame.Height)
                   Ui.Raise(Ui.Items(frame)(1), "OnClick", EventArgs.Empty)
                   Assert.Equal("b1:k2", keys.Last())

                   Dim one As New Toolbox
                   one.Add(New Bitmap(16, 16), 0, "only", "")
                   ' l1 is not registered, so the call returns False.
                   Assert.False(s.CreateCustomToolbox(one, l1))
                   Assert.True(s.CreateCustomToolbox(one, t1))
                   s.SizeableControls(t1).Visible = True
                   Assert.Single(Ui.Items(Ui.Overlay(t1)))
                   ' Giving t1 its own toolbox leaves b1's two items in place.
                   Assert.Equal(2, Ui.Items(frame).Length)
               End Sub)
    End Sub

    <Fact>
    Sub RefreshStyleCopiesOnlyTheFlaggedFields()
        Ui.Run(Sub()
                   Host()
                   s.RegControl(b1)
                   s.RegControl(t1)
                   s.SizeableControls(b1).Visible = True
                   Dim st As StyleSettings
                   ' Snap covers both SnapX and SnapY; FillStyle is set but not flagged.
                   st.Change = ChangeStyle.Snap Or ChangeStyle.Markersize
                   st.SnapX = 3
                   st.SnapY = 4
                   st.MarkerSize = 8
                   st.FillStyle = HatchStyle.Cross
                   s.RefreshStyle(st)

                   Dim got As StyleSettings = s.Style(b1)
                   Assert.Equal({3L, 4L, 8L}, {got.SnapX, got.SnapY, got.MarkerSize})
                   ' Unflagged, the fill stays at the default LightDownwardDiagonal.
                   Assert.Equal(HatchStyle.LightDownwardDiagonal, got.FillStyle)
                   ' The shown frame moves out for the 8 px marker: 100 - 8 = 92 and 100 - 8 - 16
                   ' = 76.
                   Assert.Equal(New Point(92, 76), Ui.Overlay(b1).Location)

                   st.Change = ChangeStyle.SnapX
                   st.SnapX = 9
                   ' With a control given, only that control changes: True for the registered t1,
                   ' False for l1.
                   Assert.True(s.RefreshStyle(st, t1))
                   Assert.False(s.RefreshStyle(st, l1))
                   Assert.Equal(9L, s.Style(t1).SnapX)
                   Assert.Equal(3L, s.Style(b1).SnapX)
               End Sub)
    End Sub

    <Fact>
    Sub UnregisterOneAndAll()
        Ui.Run(Sub()
                   Host()
                   s.RegControl(b1)
                   s.RegControl(t1)
                   s.RegControl(l1)
                   s.SizeableControls(b1).Visible = True
                   Assert.True(s.UnRegcontrol(b1))
                   ' A second removal of the same control returns False.
                   Assert.False(s.UnRegcontrol(b1))
                   Assert.Null(s.SizeableControls(b1))
                   Ui.MouseDown(b1, MouseButtons.Right)
                   Assert.True(b1.Enabled)
                   ' The removed control no longer answers right clicks and leaves no frame
                   ' behind.
                   Assert.DoesNotContain(b1.Parent.Controls.Cast(Of Control)(), Function(c) c.Name = "sizer")

                   ' a control renamed since it was registered stops the loop
                   l1.Name = "renamed"
                   ' With no argument, every control is removed in turn; l1, renamed after it was
                   ' registered, stops the loop with False and leaves one entry.
                   Assert.False(s.UnRegcontrol())
                   Assert.Equal(1, s.SizeableControls.Count)
                   l1.Name = "l1"
                   ' Renamed back, the loop completes and empties the registry.
                   Assert.True(s.UnRegcontrol())
                   Assert.Equal(0, s.SizeableControls.Count)

                   ' disposing an instance unregisters its own controls only
                   Dim other As New Sizers
                   other.RegControl(t1)
                   s.RegControl(b1)
                   ' Dispose removes only what s registered: b1 goes, while t1, registered through
                   ' other, stays.
                   s.Dispose()
                   Assert.Null(s.SizeableControls(b1))
                   Assert.NotNull(s.SizeableControls(t1))
                   Ui.MouseDown(b1, MouseButtons.Right)
                   Assert.True(b1.Enabled)
               End Sub)
    End Sub
End Class
