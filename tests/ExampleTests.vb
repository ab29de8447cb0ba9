Imports System.Drawing.Drawing2D
Imports JRActiveSizer
Imports JRSizer_Example1

''' <summary>
''' The example window as its user drives it: Form1 is created and shown as the program does,
''' and its buttons, boxes and bars are used from the window.
''' </summary>
Public Class ExampleTests
    ''' <summary>
    ''' Created in Start before Form1 and used only for lookups through SizeableControls and Style;
    ''' the tests never register controls through it.
    ''' </summary>
    Private reg As Sizers
    ''' <summary>
    ''' Form1 as Start shows it; Ui.Run disposes it, along with every other open form, after each
    ''' test.
    ''' </summary>
    Private f As Form1

    Private Sub Start()
        ' Every Sizers shares one registry, so this one reads what Form1's own Sizers fills.
        reg = New Sizers
        f = New Form1
        f.Show()
        Application.DoEvents()
    End Sub

    Private Function Ctl(ByVal name As String) As Control
        ' Searches nested containers too and takes the first match; a name with no match gives an
        ' empty array, and indexing it throws IndexOutOfRangeException, so the test fails at the
        ' lookup.
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Sub Click(ByVal name As String)
        ' PerformClick raises the button's Click from code, as a user's click on the shown form
        ' would.
        CType(Ctl(name), Button).PerformClick()
    End Sub

    Private Sub OnlyCheckBox1(ByVal value As Boolean)
        ' As the tests below show, this box narrows Button1, Button3, Button4, Button5 and the
        ' snap box to CheckBox1 alone.
        CType(Ctl("onlycheckbox1"), CheckBox).Checked = value
    End Sub

    Private Function Marked(ByVal name As String) As Boolean
        ' Reads whether that control's marker is showing; for an unregistered control the lookup
        ' gives Nothing, and reading Visible then throws.
        Return reg.SizeableControls(Ctl(name)).Visible
    End Function

    <Fact>
    Sub LoadRegistersTheFormsOwnControlsButNotTheSettingsBox()
        Ui.Run(Sub()
                   Start()
                   For Each c As Control In f.Controls
                       ' Only the form's top-level controls are walked, and every one of them
                       ' except GroupBox3 must be registered once the form is loaded.
                       Assert.Equal(c.Name <> "GroupBox3", reg.SizeableControls(c) IsNot Nothing)
                   Next
                   ' Button1 is not among the top-level controls checked above, yet Find reaches
                   ' it, so it sits inside a container and is left unregistered.
                   Assert.Null(reg.SizeableControls(Ctl("Button1")))
                   ' Form1 registers with its own style: a Shingle fill, all three mouse buttons
                   ' toggling the marker, 1 px snaps and a 5 px marker.
                   Dim st As StyleSettings = reg.Style(Ctl("Label1"))
                   Assert.Equal(HatchStyle.Shingle, st.FillStyle)
                   Assert.Equal(MouseButtons.Left Or MouseButtons.Middle Or MouseButtons.Right, st.MouseAction)
                   Assert.Equal({1L, 1L, 5L}, {st.SnapX, st.SnapY, st.MarkerSize})
               End Sub)
    End Sub

    <Fact>
    Sub AddAndRemoveForAllAndForCheckBox1()
        Ui.Run(Sub()
                   Start()
                   ' With the box unchecked, Button3 removes every registration and empties the
                   ' registry.
                   Click("Button3")
                   Assert.Equal(0, reg.SizeableControls.Count)
                   OnlyCheckBox1(True)
                   ' With the box checked, Button1 registers CheckBox1 alone.
                   Click("Button1")
                   Assert.Equal(1, reg.SizeableControls.Count)
                   Assert.NotNull(reg.SizeableControls(Ctl("CheckBox1")))
                   ' an empty snap box leaves that snap at the default
                   Ctl("snapx").Text = ""
                   OnlyCheckBox1(False)
                   Click("Button1")
                   ' Unchecked, Button1 registers all the form's controls; CheckBox1 was already
                   ' registered, yet the count ends at 10, so it is not counted twice.
                   Assert.Equal(10, reg.SizeableControls.Count)
                   ' SnapX falls back to 10 from the emptied box, while SnapY keeps the 1 still in
                   ' its box.
                   Assert.Equal({10L, 1L}, {reg.Style(Ctl("Label1")).SnapX, reg.Style(Ctl("Label1")).SnapY})
                   OnlyCheckBox1(True)
                   Click("Button3")
                   ' Checked again, Button3 removes only CheckBox1: 10 - 1 = 9.
                   Assert.Equal(9, reg.SizeableControls.Count)
                   Assert.Null(reg.SizeableControls(Ctl("CheckBox1")))
               End Sub)
    End Sub

    <Fact>
    Sub InvertMarkerVisibleState()
        Ui.Run(Sub()
                   Start()
                   ' Button4 shows every registered marker; a shown marker disables its control,
                   ' while the unregistered GroupBox3 stays enabled.
                   Click("Button4")
                   Assert.All(reg.SizeableControls.Cast(Of SizeCtl)(), Sub(s) Assert.True(s.Visible))
                   Assert.False(Ctl("Label1").Enabled)
                   Assert.True(Ctl("GroupBox3").Enabled)
                   ' A second press inverts each marker back to hidden.
                   Click("Button4")
                   Assert.All(reg.SizeableControls.Cast(Of SizeCtl)(), Sub(s) Assert.False(s.Visible))
                   OnlyCheckBox1(True)
                   ' With the box checked, only CheckBox1's marker is inverted, and Label1's stays
                   ' hidden.
                   Click("Button4")
                   Assert.True(Marked("CheckBox1"))
                   Assert.False(Marked("Label1"))

                   ' removing CheckBox1 takes its marker off; then there is nothing to invert
                   Click("Button3")
                   Assert.True(Ctl("CheckBox1").Enabled)
                   Click("Button4")
                   ' Button4 does not register CheckBox1 again once it has been removed.
                   Assert.Null(reg.SizeableControls(Ctl("CheckBox1")))
               End Sub)
    End Sub

    <Fact>
    Sub CreateCustomToolboxAndItsMykey3()
        Ui.Run(Sub()
                   Start()
                   ' Markers are shown first, so that Overlay finds a frame for each control.
                   Click("Button4")
                   OnlyCheckBox1(True)
                   ' Button5 with the box checked gives CheckBox1 the custom toolbox of 7 items,
                   ' while Label1 keeps the default 5.
                   Click("Button5")
                   Dim frame As Control = Ui.Overlay(Ctl("CheckBox1"))
                   Assert.Equal(7, Ui.Items(frame).Length)
                   Assert.Equal(5, Ui.Items(Ui.Overlay(Ctl("Label1"))).Length)

                   ' Index 3 of CheckBox1's custom toolbar; Form1 writes the control's name and
                   ' the clicked key into its title.
                   Ui.Raise(Ui.Items(frame)(3), "OnClick", EventArgs.Empty)
                   Assert.Equal("CheckBox1Toolbox clicked:Mykey3", f.Text)
                   Assert.Equal({16, 16, 18, 22}, Ui.Items(frame).Select(Function(p) p.Width).ToArray())

                   ' any other key opens a message box, which the test's timer closes
                   Ui.Raise(Ui.Items(frame)(3), "OnClick", EventArgs.Empty)
                   Assert.Equal("CheckBox1Toolbox clicked:Mykey4", f.Text)

                   OnlyCheckBox1(False)
                   ' Unchecked, Button5 gives every shown marker the custom toolbox, Label1's
                   ' included.
                   Click("Button5")
                   Assert.Equal(7, Ui.Items(Ui.Overlay(Ctl("Label1"))).Length)
               End Sub)
    End Sub

    <Fact>
    Sub SnapAndMarkerWidthBoxes()
        Ui.Run(Sub()
                   Start()
                   Dim label1 As Control = Ctl("Label1")
                   ' Each box writes its value into the style as its text changes: 4, 6 taken from
                   ' "6px", and 7.
                   Ctl("snapx").Text = "4"
                   Ctl("snapy").Text = "6px"
                   Ctl("markerwidth").Text = "7"
                   ' Empty and negative entries are ignored, so the values typed above stay in
                   ' force.
                   For Each text As String In {"", "-2"}
                       Ctl("snapx").Text = text
                       Ctl("markerwidth").Text = text
                   Next
                   Dim st As StyleSettings = reg.Style(label1)
                   Assert.Equal({4L, 6L, 7L}, {st.SnapX, st.SnapY, st.MarkerSize})

                   ' With the box checked, the snap box restyles CheckBox1 alone, and Label1 keeps
                   ' 4.
                   OnlyCheckBox1(True)
                   Ctl("snapx").Text = "9"
                   Assert.Equal(9L, reg.Style(Ctl("CheckBox1")).SnapX)
                   Assert.Equal(4L, reg.Style(label1).SnapX)
               End Sub)
    End Sub

    <Fact>
    Sub FillStylesBar()
        Ui.Run(Sub()
                   Start()
                   Dim bar As HScrollBar = CType(Ctl("HScrollBar1"), HScrollBar)
                   ' Value is set first and OnScroll is then raised, so both the bar and the event
                   ' carry 5, which becomes the fill's HatchStyle.
                   bar.Value = 5
                   Ui.Raise(bar, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallIncrement, 5))
                   Dim st As StyleSettings = reg.Style(Ctl("Label1"))
                   Assert.Equal(CType(5, HatchStyle), st.FillStyle)
                   ' Scrolling sets the fill colours too and leaves the mouse action as it was
                   ' loaded.
                   Assert.Equal({Color.Beige, Color.Aquamarine}, {st.FillBackColor, st.FillForeColor})
                   Assert.Equal(MouseButtons.Left Or MouseButtons.Middle Or MouseButtons.Right, st.MouseAction)
               End Sub)
    End Sub

    <Fact>
    Sub ToolboxOnOff()
        Ui.Run(Sub()
                   Start()
                   Dim toolbox As CheckBox = CType(Ctl("CheckBox2"), CheckBox)
                   Dim label1 As Control = Ctl("Label1")
                   ' The marker is shown and then hidden before CheckBox2 changes; the next show
                   ' builds the frame with the new setting.
                   Click("Button4")
                   Click("Button4")
                   toolbox.Checked = False
                   Assert.False(reg.Style(label1).ShowToolbox)
                   Click("Button4")
                   ' Label1 is 32 px tall, plus the 5 px marker above and below, with no toolbar
                   ' strip and no items.
                   Assert.Equal(32 + 10, Ui.Overlay(label1).Height)
                   Assert.Empty(Ui.Items(Ui.Overlay(label1)))

                   Click("Button4")
                   toolbox.Checked = True
                   Click("Button4")
                   ' Rechecked, the 16 px strip returns along with the 5 default items.
                   Assert.Equal(32 + 10 + 16, Ui.Overlay(label1).Height)
                   Assert.Equal(5, Ui.Items(Ui.Overlay(label1)).Length)
               End Sub)
    End Sub

    <Fact>
    Sub MultiSelect()
        Ui.Run(Sub()
                   Start()
                   ' CheckBox3 turns on multiselect, so marking a second control does not hide the
                   ' first one's marker.
                   CType(Ctl("CheckBox3"), CheckBox).Checked = True
                   Ui.MouseDown(Ctl("Label1"), MouseButtons.Left)
                   ' The middle button toggles as well, since Form1's style lists all three
                   ' buttons.
                   Ui.MouseDown(Ctl("Button2"), MouseButtons.Middle)
                   Assert.True(Marked("Label1"))
                   Assert.True(Marked("Button2"))
               End Sub)
    End Sub

    <Fact>
    Sub TitleAfterMoveAndResize()
        Ui.Run(Sub()
                   Start()
                   ' The layout is scaled to the platform's font, so the frame's cells come from
                   ' Label1's own bounds: 5 px marker on each side, a 16 px toolbar above.
                   Dim label1 As Control = Ctl("Label1")
                   Dim before As Rectangle = label1.Bounds
                   ' The frame's vertical centre below the toolbar strip: for a 32 px label, 16 +
                   ' 42 \ 2 = 37.
                   Dim middle As Integer = 16 + (before.Height + 10) \ 2
                   Ui.MouseDown(label1, MouseButtons.Left)
                   ' A drag from the frame's centre moves Label1 by the drag, 10 right and 5 down;
                   ' with 1 px snaps every step is kept exactly.
                   Ui.Drag(Ui.Overlay(label1), (before.Width + 10) \ 2, middle, New Size(10, 5))
                   Assert.Equal("Label1 moved left:" & before.X + 10 & " top:" & before.Y + 5, f.Text)
                   ' x = width + 6 lies 4 px inside the right edge of a frame that is width + 10
                   ' wide, on the right handle; widening by 12 leaves the height alone.
                   Ui.Drag(Ui.Overlay(label1), before.Width + 6, middle, New Size(12, 0))
                   Assert.Equal("Label1 sized width:" & before.Width + 12 & " height:" & before.Height, f.Text)
               End Sub)
    End Sub
End Class
