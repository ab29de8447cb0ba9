Imports JRActiveSizer
Imports System.Windows.Forms.ControlPaint
Imports System.Drawing.Drawing2D
Public Class Form1

    Private ctrl As System.Windows.Forms.Control
    ''' <summary>
    ''' WithEvents lets the xMoved, xResized and xToolBox_Clicked handlers attach through their
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents ActiveSizer As New Sizers

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region "handle events"
    Private Sub reg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If onlycheckbox1.Checked = True Then
            ActiveSizer.RegControl(Me.CheckBox1)
            ' CheckBox1 is registered without StyleSettings, so it gets the style last given to
            ' RegControl, here the hatch and snap settings below from an earlier Add.
            Exit Sub
        End If
        'add all controls to the active sizer
        For Each lctrl As Control In Me.Controls
            If lctrl.Name = "GroupBox3" Then Continue For
            'set custom styles to usercontrol using stylesettings variable
            Dim _ss As Defs.StyleSettings
            _ss.FillStyle = HatchStyle.Shingle 'set hatchstyle to sizeable control
            _ss.FillBackColor = Color.Transparent 'dont mess with backcolor of control
            _ss.FillForeColor = Color.DarkGray 'make nice small forecolor
            _ss.MouseAction = MouseButtons.Middle Or MouseButtons.Left Or MouseButtons.Right 'resize with any of these mouse buttons
            _ss.DisableControl = True 'disable control
            _ss.SnapX = Val(snapx.Text) 'set x snap in pixel
            _ss.SnapY = Val(snapy.Text) 'set y snap in pixel
            _ss.Change = Defs.ChangeStyle.Size_and_fill_style 'write fillstyle,snaps,mouseaction and disable to control
            'as in snapx_TextChanged, a snap box that holds no positive number leaves that snap as it is
            If _ss.SnapX <= 0 Then _ss.Change = _ss.Change And Not Defs.ChangeStyle.SnapX
            If _ss.SnapY <= 0 Then _ss.Change = _ss.Change And Not Defs.ChangeStyle.SnapY
            'register activesizer control
            ActiveSizer.RegControl(lctrl, _ss)
        Next
    End Sub
    Private Sub unreg_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If onlycheckbox1.Checked Then
            ActiveSizer.UnRegcontrol(Me.CheckBox1)
        Else
            ActiveSizer.UnRegcontrol()
        End If
    End Sub

    Private Sub ActiveSizer_xMoved(ByVal SizeableControl As System.Windows.Forms.Control, ByVal NewLeft As Long, ByVal NewTop As Long) Handles ActiveSizer.xMoved
        Me.Text = SizeableControl.Name + " moved left:" + NewLeft.ToString + " top:" + NewTop.ToString
    End Sub

    Private Sub ActiveSizer_xResized(ByVal SizeableControl As System.Windows.Forms.Control, ByVal NewWidth As Long, ByVal NewHeight As Long, ByVal ChangedPos As Boolean, ByVal NewLeft As Long, ByVal NewTop As Long) Handles ActiveSizer.xResized
        Me.Text = SizeableControl.Name + " sized width:" + NewWidth.ToString + " height:" + NewHeight.ToString
    End Sub

    'create new toolbox if desired
    Private Sub ActiveSizer_xToolBox_Clicked(ByVal SizeableControl As System.Windows.Forms.Control, ByVal UserDefKey As String) Handles ActiveSizer.xToolBox_Clicked
        Me.Text = SizeableControl.Name + "Toolbox clicked:" + UserDefKey
        ' Mykey1 and Mykey2 do nothing; Mykey3 replaces the clicked control's toolbox; every other
        ' key, including Mykey4 to Mykey6 from the Button5 toolbox, shows a message box.
        Select Case UserDefKey
            Case "Mykey1"
            Case "Mykey2"
            Case "Mykey3"
                'create empty defaulttoolbox
                Dim newToolbox As New Defs.Toolbox
                'add buttons to toolbar
                newToolbox.Add(custtoolb1.Image, 0, "Mykey1", "MyTooltip1")
                newToolbox.Add(custtoolb1.Image, 0, "Mykey2", "MyTooltip2")
                newToolbox.Add(custtoolb1.Image, 18, "Mykey3", "MyTooltip3")
                newToolbox.Add(custtoolb1.Image, 22, "Mykey4", "MyTooltip4")
                ActiveSizer.CreateCustomToolbox(newToolbox, SizeableControl)
            Case Else
                MsgBox("clicked on " + SizeableControl.Name + " " + UserDefKey + ". insert any code here")
        End Select
    End Sub

#End Region

#Region "handle ui"
    'on off toolbox
    Private Sub ShowHideToolbox(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' This also runs inside InitializeComponent, when the designer sets Checked to True,
        ' before Form1_Load has registered any control. ActiveSizer is not Nothing then, because
        ' field initializers run before the constructor body.
        Dim _ss As Defs.StyleSettings
        _ss.Change = Defs.ChangeStyle.ShowToolbox
        _ss.ShowToolbox = CheckBox2.Checked
        If onlycheckbox1.Checked = True Then
            ActiveSizer.RefreshStyle(_ss, Me.CheckBox1)
        Else
            ActiveSizer.RefreshStyle(_ss)
        End If
    End Sub

    Private Sub HScrollBar1_Scroll_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim _ss As Defs.StyleSettings
        ' The bar runs from 1 to 40, but with the default LargeChange of 10 the user can only
        ' scroll up to 31 (40 - 10 + 1).
        _ss.FillStyle = HScrollBar1.Value
        _ss.FillBackColor = Color.Beige
        _ss.FillForeColor = Color.Aquamarine
        ' The flags combine with Or, so fill style and both colours are sent in one call, and only
        ' these three fields are applied.
        _ss.Change = Defs.ChangeStyle.FillStyle Or Defs.ChangeStyle.FillBackColor Or Defs.ChangeStyle.FillForeColor
        If onlycheckbox1.Checked = True Then
            ActiveSizer.RefreshStyle(_ss, Me.CheckBox1)
        Else
            ActiveSizer.RefreshStyle(_ss)
        End If
    End Sub

    'change snapx settings
    Private Sub snapx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles snapx.TextChanged
        ' Val returns 0 for empty or non-numeric text, so clearing the box or entering zero or a
        ' negative number leaves the current snap unchanged. The designer's Text = "1" also
        ' triggers this handler during InitializeComponent.
        If Val(snapx.Text) <= 0 Then
            Exit Sub
        End If
        Dim _ss As Defs.StyleSettings
        _ss.Change = Defs.ChangeStyle.SnapX
        _ss.SnapX = Val(snapx.Text)
        If onlycheckbox1.Checked = True Then
            ActiveSizer.RefreshStyle(_ss, Me.CheckBox1)
        Else
            ActiveSizer.RefreshStyle(_ss)
        End If
    End Sub
    Private Sub snapy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles snapy.TextChanged
        If Val(snapy.Text) <= 0 Then
            Exit Sub
        End If
        Dim _ss As Defs.StyleSettings
        _ss.Change = Defs.ChangeStyle.SnapY
        _ss.SnapY = Val(snapy.Text)
        If onlycheckbox1.Checked = True Then
            ActiveSizer.RefreshStyle(_ss, Me.CheckBox1)
        Else
            ActiveSizer.RefreshStyle(_ss)
        End If
    End Sub

    Private Sub markerwidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles markerwidth.TextChanged
        If Val(markerwidth.Text) <= 0 Then
            Exit Sub
        End If
        Dim _ss As Defs.StyleSettings
        _ss.Change = Defs.ChangeStyle.Markersize
        _ss.MarkerSize = markerwidth.Text
        If onlycheckbox1.Checked = True Then
            ActiveSizer.RefreshStyle(_ss, Me.CheckBox1)
        Else
            ActiveSizer.RefreshStyle(_ss)
        End If
    End Sub

    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        'create empty defaulttoolbox
        Dim newToolbox As New Defs.Toolbox
        'add buttons to toolbar
        newToolbox.Add(custtoolb1.Image, 22, "Mykey1", "MyTooltip1")
        newToolbox.Add(custtoolb2.Image, 22, "Mykey2", "MyTooltip2")
        newToolbox.Add(Nothing, 22, "sep1", "")
        newToolbox.Add(custtoolb3.Image, 22, "Mykey3", "MyTooltip3")
        newToolbox.Add(custtoolb4.Image, 12, "Mykey4", "MyTooltip4")
        newToolbox.Add(custtoolb5.Image, 12, "Mykey5", "MyTooltip5")
        newToolbox.Add(custtoolb6.Image, 12, "Mykey6", "MyTooltip6")

        If onlycheckbox1.Checked = True Then
            ActiveSizer.CreateCustomToolbox(newToolbox, Me.CheckBox1)
        Else
            ActiveSizer.CreateCustomToolbox(newToolbox)
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If onlycheckbox1.Checked Then
            ' CheckBox1 has no marker to invert once it was removed from the list.
            Dim checkbox1ctl As SizeCtl = ActiveSizer.SizeableControls(Me.CheckBox1)
            If checkbox1ctl IsNot Nothing Then checkbox1ctl.Visible = Not checkbox1ctl.Visible
        Else
            'invert the marker visible state of each registered control
            Dim _sctrl As SizeCtl
            ' Each marker is flipped on its own, so controls with mixed visibility stay mixed
            ' after the click.
            For Each _sctrl In ActiveSizer.SizeableControls
                _sctrl.Visible = Not _sctrl.Visible
            Next
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' At load onlycheckbox1 is unchecked, so this registers the form's direct children, with
        ' snapx and snapy still holding "1" from the designer.
        reg_Click(sender, e)
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ActiveSizer.Multiselect = CheckBox3.Checked

    End Sub
#End Region
End Class
