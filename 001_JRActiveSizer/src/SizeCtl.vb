' Wraps one registered control and owns its marker frame and toolbox items. Showing the marker
' saves the control's Enabled state and may clear it, makes sure a toolbox exists, builds a sizer
' frame in the control's parent and then adds the toolbox items to that frame. Hiding the marker
' reverses those steps. Styles arrive as StyleSettings values and are merged field by field
' according to their Change mask. Clicks on toolbox items are matched by name and reported through
' the owning Sizers, which raises the public event.
Imports System.Drawing.Drawing2D

Public Class SizeCtl
    Implements IDisposable
    'daten des Objekts, das wir skalieren wollen 
    Friend refcontrol As Control 'der Sacheninhalt


    'umgebender Rahmen
    Private oldcontrstate As Boolean 'der alte Status des Controls 
    Private xsizer As sizer 'der Rahmen

    'Status: sichtbar oder unsichtbar
    Public Property Visible() As Boolean
        Get
            Visible = marker_ison
        End Get
        Set(ByVal Value As Boolean)
            ' Setting True twice, or False twice, does nothing, because marker_ison guards both
            ' branches. The control must have a Parent, since the frame is added to the parent's
            ' Controls.
            If Value = True Then
                If marker_ison = False Then
                    oldcontrstate = refcontrol.Enabled
                    If xmystyle.DisableControl = True Then
                        refcontrol.Enabled = False
                    End If
                    ' Runs before the frame is constructed, so mytoolbarsize already holds the
                    ' toolbar height when the frame places itself.
                    CreateStandardToolbox()
                    ' The sizer places itself: MarkerSize beyond each side, at least as wide as
                    ' the toolbar.
                    xsizer = New sizer(Me)

                    refcontrol.Parent.Controls.Add(xsizer)
                    'marker anzeigen
                    xsizer.BringToFront()
                    ' The control is raised after the frame, so it lies above the frame in the
                    ' parent's z-order.
                    refcontrol.BringToFront()


                    ' Set before ShowToolbox is called, because ShowToolbox adds items only while
                    ' marker_ison is True.
                    marker_ison = True

                    ShowToolbox()
                End If
            Else
                'marker entfernen
                If marker_ison = True Then
                    ' Restores the Enabled value saved when the marker was shown, whether or not
                    ' DisableControl cleared it.
                    refcontrol.Enabled = oldcontrstate
                    HideToolbox()

                    refcontrol.Parent.Controls.Remove(xsizer)
                    xsizer.Dispose()
                    xsizer = Nothing
                    marker_ison = False
                End If
            End If
        End Set
    End Property

    Private marker_ison As Boolean 'verhindern, dass der marker mehr als einmal angehaengt wird

    ''' <summary>
    ''' Starts from the default style and takes over only the fields flagged in the given style's
    ''' Change mask.
    ''' </summary>
    Friend Sub New(ByVal xrefcontrol As Control, ByVal xstyle As Defs.StyleSettings, ByVal xmyparent As Sizers)
        refcontrol = xrefcontrol
        myparent = xmyparent
        xmystyle = New Defs.StyleSettings(True)
        RefreshStyle(xstyle)
    End Sub

    Friend Sub ShowHideMarker()
        If marker_ison = False Then
            visible = True
        Else
            visible = False

        End If
    End Sub

    Private scontrol_oldstate As Boolean
    Friend a_controlmoved As Boolean
    ''' <summary>
    ''' A click toggles the marker only while a_controlmoved is False. The flag is reset either way,
    ''' so a set flag swallows exactly one click.
    ''' </summary>
    Friend Sub Sizer_Click()
        If a_controlmoved = False Then
            ShowHideMarker()
        End If
        a_controlmoved = False
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' A shown marker is taken off and the control's Enabled state restored.
        Visible = False
        Finalize()

        GC.SuppressFinalize(Me)
    End Sub

    Friend xmystyle As Defs.StyleSettings
    Public Property Style() As Defs.StyleSettings
        Get
            Return xmystyle
        End Get
        Set(ByVal Value As Defs.StyleSettings)
            ' Unlike the constructor, this setter replaces every field. The merge that follows
            ' copies the value onto itself, then clears Change and redraws a shown frame.
            xmystyle = Value
            RefreshStyle(xmystyle)
        End Set
    End Property

    ''' <summary>
    ''' Only a shown frame is redrawn. A hidden frame is rebuilt from the stored style the next time
    ''' Visible becomes True.
    ''' </summary>
    Public Sub RefreshStyle()
        If Me.marker_ison = True Then
            xsizer.xRefresh()
        End If
    End Sub

    Public Sub RefreshStyle(ByVal NewStyle As Defs.StyleSettings)
        xChangeStyle(NewStyle)

        ' The stored style keeps no mask. Change describes only which fields an incoming style
        ' brings.
        xmystyle.Change = Nothing

        Me.RefreshStyle()
    End Sub

    ''' <summary>
    ''' Each bit is tested on its own, so a group flag works through its member bits. Example:
    ''' Change = Snap (&amp;H3000) copies SnapX and SnapY. Change = Size_and_fill_style copies the
    ''' three fill fields, both snaps, MouseAction and DisableControl, but no marker field and no
    ''' toolbox field.
    ''' </summary>
    Private Sub xChangeStyle(ByVal refstyle As Defs.StyleSettings)
        If (refstyle.Change And ChangeStyle.SnapX) <> Nothing Then xmystyle.SnapX = refstyle.SnapX
        If (refstyle.Change And ChangeStyle.SnapY) <> Nothing Then xmystyle.SnapY = refstyle.SnapY
        If (refstyle.Change And ChangeStyle.ShowToolbox) <> Nothing Then xmystyle.ShowToolbox = refstyle.ShowToolbox
        If (refstyle.Change And ChangeStyle.FillStyle) <> Nothing Then xmystyle.FillStyle = refstyle.FillStyle
        If (refstyle.Change And ChangeStyle.FillBackcolor) <> Nothing Then xmystyle.FillBackColor = refstyle.FillBackColor
        If (refstyle.Change And ChangeStyle.FillForeColor) <> Nothing Then xmystyle.FillForeColor = refstyle.FillForeColor
        If (refstyle.Change And ChangeStyle.ToolbarBackColor) <> Nothing Then xmystyle.ToolbarBackColor = refstyle.ToolbarBackColor

        If (refstyle.Change And ChangeStyle.MouseAction) <> Nothing Then xmystyle.MouseAction = refstyle.MouseAction
        If (refstyle.Change And ChangeStyle.DisableControl) <> Nothing Then xmystyle.DisableControl = refstyle.DisableControl
        If (refstyle.Change And ChangeStyle.Markersize) <> Nothing Then xmystyle.MarkerSize = refstyle.MarkerSize
        If (refstyle.Change And ChangeStyle.MarkerBorderWidth) <> Nothing Then xmystyle.MarkerBorderWidth = refstyle.MarkerBorderWidth

        If (refstyle.Change And ChangeStyle.MarkerBorderColor) <> Nothing Then xmystyle.MarkerBorderColor = refstyle.MarkerBorderColor
        If (refstyle.Change And ChangeStyle.MarkerFillColor) <> Nothing Then xmystyle.MarkerFillColor = refstyle.MarkerFillColor
    End Sub


    Private Sub CreateStandardToolbox()
        ' With the toolbox switched off, the height becomes 0 and any kept toolbox is left
        ' untouched for a later show.
        If xmystyle.ShowToolbox = False Then
            mytoolbarsize = 0
            Exit Sub
        End If

        ' Reading Picture.Length throws while no toolbox has been built, because a new Toolbox has
        ' no array yet. That exception is what sends control to the default toolbox in the Catch.
        Try
            '"if" absichern für compiler!

            If xmytoolbox.Picture.Length - 1 = 0 Then

            End If
            ' The kept toolbox brings back its height, which a toolbox switched off had set to 0.
            mytoolbarsize = xmytoolbox.ToolbarSize
        Catch ex As Exception
            ' The default toolbox uses embedded icons and an 8-pixel spacer: widths 16, 8, 16, 16
            ' and 16 give a toolbar 72 wide and 16 high. If an icon resource is missing, GetIcon
            ' returns Nothing and ToBitmap throws out of this Catch block.
            Dim mytoolbox As New Toolbox

            mytoolbox.Add(GetIcon("new").ToBitmap, 16, "new", "new")
            mytoolbox.Add(Nothing, 8, "Spacer", "")
            mytoolbox.Add(GetIcon("copy").ToBitmap, 16, "copy", "copy")
            mytoolbox.Add(GetIcon("cut").ToBitmap, 16, "cut", "cut")
            mytoolbox.Add(GetIcon("paste").ToBitmap, 16, "paste", "paste")
            ActivateToolbox(mytoolbox)
        End Try
    End Sub

    Friend xmytoolbox As Toolbox
    Friend mytoolbarsize As Byte
    Private Sub ActivateToolbox(ByVal MyToolbox As Toolbox)
        Dim i As Long
        Dim tmptoolbox As Toolbox
        ' Detaches the previous items from a shown frame and from both handlers. The Try covers
        ' the case where no toolbox existed yet.
        Try

            For i = 0 To xmytoolbox.Picture.Length - 1
                If marker_ison = True Then
                    xsizer.Controls.Remove(xmytoolbox.Picture(i))
                End If
                Try
                    RemoveHandler xmytoolbox.Picture(i).Click, AddressOf MultiEvent
                Catch ex As Exception
                End Try
                Try

                    RemoveHandler xmytoolbox.Picture(i).MouseMove, AddressOf MultiMouseMove

                Catch ex As Exception

                End Try

                xmytoolbox.Picture(i) = Nothing
                xmytoolbox.Toolbarwidth = 0
            Next
        Catch ex As Exception

        End Try
        '
        'toolbox ist jetzt komplett nothing
        '
        xmytoolbox = New Toolbox
        ' Items are rebuilt through Add, so each SizeCtl gets its own new, newly named picture
        ' boxes. This lets Sizers hand one Toolbox to every control, since a picture box can sit
        ' in only one frame. MyToolbox needs at least one item, because an empty Toolbox has no
        ' Picture array and the loop below throws.
        tmptoolbox = New Toolbox
        For i = 0 To MyToolbox.Picture.Length - 1
            ' The old width becomes the new size, so each item keeps its width; widths above 255
            ' do not fit CByte. A spacer without an image stays an empty box.
            tmptoolbox.Add(MyToolbox.Picture(i).Image, _
              CByte(MyToolbox.Picture(i).Width), _
              MyToolbox.Key(i), _
              MyToolbox.Tooltip(i))

        Next

        '
        xmytoolbox = tmptoolbox

        For i = 0 To xmytoolbox.Picture.Length - 1
            AddHandler xmytoolbox.Picture(i).Click, AddressOf MultiEvent
            AddHandler xmytoolbox.Picture(i).MouseMove, AddressOf MultiMouseMove

        Next
        ' The toolbar height is the size of the tallest item.
        mytoolbarsize = xmytoolbox.ToolbarSize

    End Sub

    Public Sub CreateCustomToolbox(ByVal MyToolbox As Toolbox)
        ActivateToolbox(MyToolbox)
        ' ShowToolbox and xRefresh act only while the marker is shown. Otherwise the new items
        ' appear at the next show, because CreateStandardToolbox keeps an existing toolbox.
        ShowToolbox()
        If marker_ison = True Then
            xsizer.xRefresh()
        End If
    End Sub

    Private Sub HideToolbox()
        Dim i As Long
        Try
            ' The kept items leave the frame before it is disposed, so they can be shown again.
            For i = 0 To xmytoolbox.Picture.Length - 1
                xsizer.Controls.Remove(xmytoolbox.Picture(i))
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowToolbox()

        If xmystyle.ShowToolbox Then
            If marker_ison = True Then
                Dim i As Long
                For i = 0 To xmytoolbox.Picture.Length - 1
                    xsizer.Controls.Add(xmytoolbox.Picture(i))
                    xsizer.ToolTip1.SetToolTip(xmytoolbox.Picture(i), xmytoolbox.Tooltip(i))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The sender is found by its generated name, which is unique because Toolbox numbers items
    ''' with a shared counter. The item's Key goes out with the control through the owning Sizers.
    ''' </summary>
    Private Sub MultiEvent(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Long
        For i = 0 To xmytoolbox.Picture.Length - 1
            If sender.name = xmytoolbox.Picture(i).Name Then
                myparent.RaiseToolboxClicked(refcontrol, xmytoolbox.Key(i))
                Exit For
            End If
        Next
    End Sub

    Private Sub MultiMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        xsizer.Cursor = Cursors.Default
    End Sub


    Friend myparent As Sizers


    Private Shared Function AssemblyName() As String
        ' Static keeps the prefix for all later calls, so the assembly name is read only once.
        Static strAssemblyName As String
        If strAssemblyName Is Nothing Then
            strAssemblyName = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name + "."
        End If
        Return strAssemblyName
    End Function

    ''' <summary>
    ''' The resource is looked up as the assembly name, a dot and the file name, with .ico appended
    ''' when the lowercased name lacks it. Example: GetIcon("copy") asks for AssemblyName() &amp;
    ''' "copy.ico". A missing resource gives Nothing.
    ''' </summary>
    Private Function GetIcon(ByVal IconName As String) As System.Drawing.Icon
        Dim thisassembly As System.Reflection.Assembly = _
            System.Reflection.Assembly.GetExecutingAssembly
        If InStr(IconName.ToLower, ".ico") <= 0 Then IconName += ".ico"

        Dim strResName As String = AssemblyName() + IconName
        Dim content As System.IO.Stream = _
            thisassembly.GetManifestResourceStream(strResName)
        If Not (content Is Nothing) Then
            Return New Icon(content)
        End If

        Return Nothing
    End Function

End Class
