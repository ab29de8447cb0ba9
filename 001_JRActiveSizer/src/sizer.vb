' Draws a transparent selection frame around the parent's reference control and lets the user move
' or resize that control with the mouse. adjustsizer places the frame around the control, with a
' margin of one marker on each side and an optional toolbar strip above. While no button is down,
' setcursoricon divides the frame into a 3x3 grid and picks a cursor and a drag mode. MouseDown
' stores that mode and the starting point. MouseMove then applies snapped moves directly, or hands
' resizes to resizex. After each change the frame is placed again and the parent is told through
' RaiseMoved or RaiseResized.
Imports System.Drawing.Drawing2D


Friend Class sizer

    Friend Sub New(ByVal xmyparent As SizeCtl)
        ' This call is required by the Windows Form Designer.
        myparent = xmyparent
        InitializeComponent()
        ' Double buffering keeps the frame from flickering while it is redrawn on every drag step.
        ' SupportsTransparentBackColor has to be enabled before Color.Transparent can be assigned
        ' on the next line, or WinForms rejects that value.
        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or _
            ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
        adjustsizer()

    End Sub

#Region "statevariablen deklarieren"
    ''' <summary>
    ''' The drag mode is chosen by hovering and fixed at MouseDown. S_nothing means no drag is in
    ''' progress.
    ''' </summary>
    Private Enum sizemode
        S_nothing
        s_left
        s_right
        s_top
        s_buttom
        s_left_top
        s_right_top
        s_left_buttom
        s_right_buttom
        s_move = 50
    End Enum
    ''' <summary>
    ''' At MouseDown this holds the control's start Left/Top in move mode, or its start Width/Height
    ''' in any resize mode.
    ''' </summary>
    Private sizepoint As System.Drawing.Point
    Private movepoint As System.Drawing.Point
    Private mousebeginnpoint As System.Drawing.Point
    Private mouseendpoint As System.Drawing.Point
    ''' <summary>
    ''' Reused across steps: it first holds the mouse delta for the current step, then the target
    ''' size that resizex computes from it.
    ''' </summary>
    Private s_offset As System.Drawing.Point
    ''' <summary>
    ''' Width of the marker frame (control width plus two markers). It can be smaller than Me.Width
    ''' when the toolbar is wider, so painting and hit-testing use this value instead of Width.
    ''' </summary>
    Private clientwidth As Long
    Private Beginn_size As sizemode
    ''' <summary>
    ''' The mode under the cursor from the last hover. It only becomes active when MouseDown copies
    ''' it into Beginn_size.
    ''' </summary>
    Private tempsize As sizemode
    Private myparent As SizeCtl
#End Region
#Region "mouse_move/up/down"
    Friend Sub xRefresh()
        adjustsizer()
        Me.Invalidate()
    End Sub
    Private Sub adjustsizer()
        ' The frame sits in the same coordinate space as the reference control, one MarkerSize
        ' outside it, with the toolbar strip stacked above the top markers.
        Me.Top = myparent.refcontrol.Top - myparent.xmystyle.MarkerSize - myparent.mytoolbarsize
        Me.Height = myparent.refcontrol.Height + myparent.xmystyle.MarkerSize * 2 + myparent.mytoolbarsize
        Me.Left = myparent.refcontrol.Left - myparent.xmystyle.MarkerSize
        clientwidth = myparent.refcontrol.Width + myparent.xmystyle.MarkerSize * 2
        If myparent.xmystyle.ShowToolbox Then
            ' With the toolbox shown, the frame width is the larger of the marker frame and the
            ' toolbar width. For example, with a 40 px control, 6 px markers and a 120 px toolbar,
            ' clientwidth is 52 and Width is 120.
            If clientwidth >= myparent.xmytoolbox.Toolbarwidth Then
                Me.Width = myparent.refcontrol.Width + myparent.xmystyle.MarkerSize * 2
            Else
                Me.Width = myparent.xmytoolbox.Toolbarwidth
            End If

        Else
            Me.Width = myparent.refcontrol.Width + myparent.xmystyle.MarkerSize * 2
        End If
    End Sub
    Private Sub sizer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        myparent.Sizer_Click()
    End Sub

    Private Sub sizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Dim mousepos As System.Drawing.Point
        ' Screen coordinates are used here because the frame itself moves during the drag, so
        ' client coordinates would shift under the mouse.
        mousepos = MousePosition
        Beginn_size = tempsize
        mousebeginnpoint.X = mousepos.X
        mousebeginnpoint.Y = mousepos.Y
        If Beginn_size = sizemode.s_move Then
            sizepoint.X = myparent.refcontrol.Left
            sizepoint.Y = myparent.refcontrol.Top
        Else
            sizepoint.X = myparent.refcontrol.Width
            sizepoint.Y = myparent.refcontrol.Height
        End If
    End Sub
    Private Sub sizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        Beginn_size = sizemode.S_nothing
    End Sub

    ''' <summary>
    ''' Hit-testing uses client coordinates from e. Drag deltas use screen coordinates from
    ''' MousePosition.
    ''' </summary>
    Private Sub sizer_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Dim midwidth As Long
        Dim midheigh As Long
        Dim mousepos As System.Drawing.Point
        Dim changedx As Boolean
        Dim changedy As Boolean

        mousepos.X = e.X
        mousepos.Y = e.Y
        ' setcursoricon only changes the mode while no drag is active, so the cursor and mode stay
        ' fixed for the whole drag.
        setcursoricon(mousepos)
        If Beginn_size <> sizemode.S_nothing Then
            mousepos = MousePosition
            midwidth = mousebeginnpoint.X - mousepos.X
            If midwidth < 0 Then
                midwidth = midwidth * -1
            End If
            ' An axis changes only when the distance from the start is a nonzero multiple of the
            ' snap step. For example, with SnapX 10 and a start at X 200, mouse X 230 applies and
            ' 235 does not. SnapX and SnapY must be nonzero, because Mod by zero throws.
            If midwidth Mod myparent.xmystyle.SnapX = 0 And midwidth > 0 Then
                changedx = True
            End If
            midheigh = mousebeginnpoint.Y - mousepos.Y
            If midheigh < 0 Then
                midheigh = midheigh * -1
            End If
            If midheigh Mod myparent.xmystyle.SnapY = 0 And midheigh > 0 Then
                changedy = True
            End If
            If s_offset.X = mousepos.X Then
                changedx = False
            End If
            If s_offset.Y = mousepos.Y Then
                changedy = False
            End If
            ' Mouse positions that fall between snap multiples leave the control where it last
            ' snapped.
            If changedx = True Or changedy = True Then
                Select Case Beginn_size
                    Case sizemode.s_move
                        s_offset.X = mousepos.X - mousebeginnpoint.X
                        s_offset.Y = mousepos.Y - mousebeginnpoint.Y
                        If changedx Then
                            ' Move mode adds the delta to the start location stored at MouseDown,
                            ' rather than to the current location, so errors do not build up
                            ' across steps.
                            myparent.refcontrol.Left = (s_offset.X + sizepoint.X)
                        End If
                        If changedy Then
                            myparent.refcontrol.Top = (s_offset.Y + sizepoint.Y)
                        End If
                        adjustsizer()
                        myparent.myparent.RaiseMoved(myparent.refcontrol, myparent.refcontrol.Left, myparent.refcontrol.Top)
                        myparent.a_controlmoved = True

                    Case sizemode.s_right
                        s_offset.X = mousepos.X - mousebeginnpoint.X
                        ' The large negative value marks the axis that this edge does not resize.
                        ' In resizex, adding the start size still gives less than 5, so that axis
                        ' keeps its current size.
                        s_offset.Y = -1000000
                        resizex(changedx, changedy, False, False)
                    Case sizemode.s_right_buttom
                        s_offset.X = mousepos.X - mousebeginnpoint.X
                        s_offset.Y = mousepos.Y - mousebeginnpoint.Y
                        resizex(changedx, changedy, False, False)
                    Case sizemode.s_buttom
                        s_offset.X = -1000000
                        s_offset.Y = mousepos.Y - mousebeginnpoint.Y
                        resizex(changedx, changedy, False, False)
                    Case sizemode.s_left
                        ' For left and top edges the delta is negated, so dragging outward (toward
                        ' smaller coordinates) makes the control larger.
                        s_offset.X = (mousepos.X - mousebeginnpoint.X) * -1
                        s_offset.Y = -1000000
                        resizex(changedx, changedy, True, False)
                    Case sizemode.s_left_buttom
                        s_offset.X = (mousepos.X - mousebeginnpoint.X) * -1
                        s_offset.Y = mousepos.Y - mousebeginnpoint.Y
                        resizex(changedx, changedy, True, False)
                    Case sizemode.s_left_top
                        s_offset.X = (mousepos.X - mousebeginnpoint.X) * -1
                        s_offset.Y = (mousepos.Y - mousebeginnpoint.Y) * -1
                        resizex(changedx, changedy, True, True)
                    Case sizemode.s_top
                        s_offset.X = -1000000
                        s_offset.Y = (mousepos.Y - mousebeginnpoint.Y) * -1
                        resizex(changedx, changedy, False, True)
                    Case sizemode.s_right_top
                        s_offset.X = mousepos.X - mousebeginnpoint.X
                        s_offset.Y = (mousepos.Y - mousebeginnpoint.Y) * -1
                        resizex(changedx, changedy, False, True)
                End Select
            End If
        End If
    End Sub
    Private Sub resizex(ByVal changedx As Boolean, ByVal changedy As Boolean, ByVal changeleft As Boolean, ByVal changetop As Boolean)
        Dim oldwidth As Long
        Dim oldheight As Long
        ' A target size under 5 is refused for that axis. For example, a start width of 100 with a
        ' delta of -98 gives 2, so the width stays as it is.
        If s_offset.X + sizepoint.X < 5 Then
            changedx = False
        Else
            s_offset.X = s_offset.X + sizepoint.X
        End If
        If s_offset.Y + sizepoint.Y < 5 Then
            changedy = False
        Else
            s_offset.Y = s_offset.Y + sizepoint.Y
        End If
        ' An axis that is not changing keeps the control's current size, so the assignments below
        ' leave it untouched.
        If changedx = False Then
            s_offset.X = myparent.refcontrol.Width
        End If
        If changedy = False Then
            s_offset.Y = myparent.refcontrol.Height
        End If
        If changedx Or changedy Then
            oldwidth = myparent.refcontrol.Width
            oldheight = myparent.refcontrol.Height
            If oldwidth <> s_offset.X Then
                myparent.refcontrol.Width = s_offset.X
                ' The control's width is read back after the assignment. If the control did not
                ' accept the requested value, the actual width is used, so that the left shift and
                ' the event report what really happened.
                If myparent.refcontrol.Width = s_offset.X = False Then
                    changedx = False
                    s_offset.X = myparent.refcontrol.Width
                End If
            End If
            If oldheight <> s_offset.Y Then
                myparent.refcontrol.Height = s_offset.Y
                If myparent.refcontrol.Height = s_offset.Y = False Then
                    s_offset.Y = myparent.refcontrol.Height
                    changedy = False
                End If
            End If
            If changedx Or changedy Then
                ' When a left edge grows, Left moves by the growth so the right edge stays in
                ' place. For example, old width 100 and new width 110 move Left by -10.
                If changeleft Then
                    myparent.refcontrol.Left = myparent.refcontrol.Left - (s_offset.X - oldwidth)
                End If
                If changetop Then
                    myparent.refcontrol.Top = myparent.refcontrol.Top - (s_offset.Y - oldheight)
                End If
                adjustsizer()

                myparent.myparent.RaiseResized(myparent.refcontrol, s_offset.X, s_offset.Y, changeleft Or changetop, myparent.refcontrol.Left, myparent.refcontrol.Top)
                myparent.a_controlmoved = True
                ' When the toolbar is wider, Width can stay fixed at the toolbar width, so
                ' ResizeRedraw may not fire. Invalidating forces the markers to be redrawn at the
                ' new clientwidth.
                If Me.Width > clientwidth Then
                    Me.Invalidate()
                End If
            End If
        End If
    End Sub
#End Region
    Private Sub setcursoricon(ByVal e As System.Drawing.Point)
        Dim e_x As Long
        Dim e_y As Long
        If Beginn_size = sizemode.S_nothing Then
            ' The cell width is one third of the marker frame. With clientwidth 90 the cell is 30,
            ' so e.X 65 falls in column 2.
            e_x = clientwidth / 3
            e_x = Int(e.X / e_x)
            e_y = (Me.Height - myparent.mytoolbarsize) / 3
            ' Rows are counted from below the toolbar. Over the toolbar, or to the right of
            ' clientwidth, the index is outside 0..2, so no branch matches and the previous cursor
            ' and mode remain.
            e_y = Int((e.Y - myparent.mytoolbarsize) / e_y)
            If e_x = 0 And e_y = 0 Then
                Me.Cursor = Cursors.SizeNWSE
                tempsize = sizemode.s_left_top
            End If
            If e_x = 1 And e_y = 0 Then
                Me.Cursor = Cursors.SizeNS
                tempsize = sizemode.s_top
            End If
            If e_x = 2 And e_y = 0 Then
                Me.Cursor = Cursors.SizeNESW
                tempsize = sizemode.s_right_top
            End If
            If e_x = 0 And e_y = 1 Then
                Me.Cursor = Cursors.SizeWE
                tempsize = sizemode.s_left
            End If
            If e_x = 2 And e_y = 1 Then
                Me.Cursor = Cursors.SizeWE
                tempsize = sizemode.s_right
            End If
            ' The centre cell moves the control instead of resizing it, and it gets no marker when
            ' painted.
            If e_x = 1 And e_y = 1 Then
                Me.Cursor = Cursors.Cross
                tempsize = sizemode.s_move
            End If
            If e_x = 0 And e_y = 2 Then
                Me.Cursor = Cursors.SizeNESW
                tempsize = sizemode.s_left_buttom
            End If
            If e_x = 1 And e_y = 2 Then
                Me.Cursor = Cursors.SizeNS
                tempsize = sizemode.s_buttom
            End If
            If e_x = 2 And e_y = 2 Then
                Me.Cursor = Cursors.SizeNWSE
                tempsize = sizemode.s_right_buttom
            End If
        End If
    End Sub

#Region "move &resize & click  buttoms painten"
    Private Sub sizer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim b As System.Drawing.Pen
        Dim c As SolidBrush
        Dim d As SolidBrush

        Dim _x As Single = 0
        Dim _y As Single = 0
        ' The hatch fill covers only the marker frame below the toolbar. The toolbar strip is
        ' filled separately and uses the full Width.
        DrawHatchFill(e.Graphics)
        d = New SolidBrush(myparent.xmystyle.ToolbarBackColor)
        If myparent.xmystyle.ShowToolbox Then
            e.Graphics.FillRectangle(d, 0, 0, Me.Width, myparent.mytoolbarsize)
        End If
        d.Dispose()
        c = New SolidBrush(myparent.xmystyle.MarkerFillColor)
        b = New Pen(myparent.xmystyle.MarkerBorderColor, myparent.xmystyle.MarkerBorderWidth)


        ' obere zeile
        e.Graphics.FillRectangle(c, 0, myparent.mytoolbarsize, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.DrawRectangle(b, 0, myparent.mytoolbarsize, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.FillRectangle(c, clientwidth - myparent.xmystyle.MarkerSize, myparent.mytoolbarsize, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.DrawRectangle(b, clientwidth - myparent.xmystyle.MarkerSize, myparent.mytoolbarsize, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        ' Centre column for the top and bottom markers, also reused for the bottom row below.
        _x = (clientwidth - myparent.xmystyle.MarkerSize) / 2
        e.Graphics.FillRectangle(c, _x, myparent.mytoolbarsize, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.DrawRectangle(b, _x, myparent.mytoolbarsize, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)

        ' untere zeile
        _y = Me.Height - myparent.xmystyle.MarkerSize
        e.Graphics.FillRectangle(c, 0, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.DrawRectangle(b, 0, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.FillRectangle(c, clientwidth - myparent.xmystyle.MarkerSize, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.DrawRectangle(b, clientwidth - myparent.xmystyle.MarkerSize, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.FillRectangle(c, _x, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.DrawRectangle(b, _x, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)

        ' mittlere zeile
        _y = (Me.Height - myparent.xmystyle.MarkerSize + myparent.mytoolbarsize) / 2
        e.Graphics.FillRectangle(c, 0, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.DrawRectangle(b, 0, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.FillRectangle(c, clientwidth - myparent.xmystyle.MarkerSize, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        e.Graphics.DrawRectangle(b, clientwidth - myparent.xmystyle.MarkerSize, _y, myparent.xmystyle.MarkerSize, myparent.xmystyle.MarkerSize)
        c.Dispose()
        b.Dispose()

    End Sub

    Private Sub DrawHatchFill(ByVal g As Graphics)

        Dim d As HatchBrush
        d = New HatchBrush(myparent.xmystyle.FillStyle, myparent.xmystyle.FillForeColor, myparent.xmystyle.FillBackColor)
        g.FillRectangle(d, 0, myparent.mytoolbarsize, clientwidth, Me.Height - myparent.mytoolbarsize)
        d.Dispose()
    End Sub
#End Region

End Class
