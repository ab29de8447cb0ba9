''' <summary>
''' Holds the plain data the sizer classes pass around. Toolbox collects picture-box items laid out
''' left to right. StyleSettings carries colour, marker, snap and mouse options, and ChangeStyle
''' flags say which StyleSettings fields a receiver takes over. Toolbox.Add is called once per item
''' and keeps the item arrays, the running width and the tallest size in step.
''' StyleSettings.New(True) supplies the defaults that SizeCtl starts from before it merges a masked
''' style. Toolboxold lays out a single item with the same sizing steps.
''' </summary>
Public Module Defs
    'Toolboxeinträge ganz simpel
    'eintragen und fertig! 
    Public Structure Toolbox
        ''' <summary>
        ''' Shared, so the count runs across every Toolbox value in the process. It only grows,
        ''' which keeps the generated picture-box names distinct even when two items share a key.
        ''' </summary>
        Friend Shared ItemsCount As Long
        Friend ToolbarSize As Byte
        Friend Toolbarwidth As Long
        Friend Key() As String
        Friend Tooltip() As String
        Friend Picture() As PictureBox

        ''' <summary>
        ''' Appends one item at index Picture.Length - 1 and places it at the current Toolbarwidth.
        ''' Example: adding new (16), a spacer (8) and copy (16) gives lefts 0, 16 and 24, a
        ''' Toolbarwidth of 40 and a ToolbarSize of 16.
        ''' </summary>
        Public Sub Add(ByVal Image As Image, ByVal Size As Byte, ByVal UserDefKey As String, ByVal TooltipText As String)
            ItemsCount += 1
            Try
                ' Each call grows Picture by one slot. On the first call Picture is Nothing, so
                ' Picture.Length throws and the Catch creates one-element arrays.
                ReDim Preserve Picture(Picture.Length)
                ReDim Preserve Key(Picture.Length)
                ReDim Preserve Tooltip(Picture.Length)
            Catch ex As Exception
                Picture = New PictureBox(0) {}
                Key = New String(0) {}
                Tooltip = New String(0) {}
            End Try

            Picture(Picture.Length - 1) = New PictureBox
            ' Str puts a leading space before positive numbers, which Trim drops, so the key copy
            ' with counter 3 becomes copy_3. SizeCtl.MultiEvent finds the clicked item by this
            ' name.
            Picture(Picture.Length - 1).Name = UserDefKey & "_" & Trim(Str(ItemsCount))
            Picture(Picture.Length - 1).Top = 0
            ' Size 0 means the image's own width, so Image must then be non-Nothing and at most
            ' 255 pixels wide, the Byte range.
            If Size = 0 Then Size = CType(Image.Width, Byte)
            If Size > ToolbarSize Then ToolbarSize = Size
            Try
                ' A Nothing image with a non-zero size throws here and the exception is swallowed.
                ' That leaves an empty box still Size pixels wide, which is how the 8-pixel spacer
                ' item works.
                Picture(Picture.Length - 1).Image = Image.GetThumbnailImage(Size, Size, Nothing, IntPtr.Zero)
            Catch ex As Exception
            End Try
            Picture(Picture.Length - 1).Left = CInt(Toolbarwidth)
            Picture(Picture.Length - 1).Width = Size
            Picture(Picture.Length - 1).Height = Size
            Toolbarwidth += Size
            Key(Picture.Length - 1) = UserDefKey
            Tooltip(Picture.Length - 1) = TooltipText
        End Sub

    End Structure


    Private Structure Toolboxold
        Friend Shared ItemsCount As Byte
        ''' <summary>
        ''' Unlike in Toolbox, ToolbarSize is Shared here as well, so the tallest size is kept
        ''' across all values.
        ''' </summary>
        Friend Shared ToolbarSize As Byte

        Friend Toolbarwidth As Long
        Friend Key As String

        'welches Element im Toolbox-Array?
        Private itemnum As Byte

        Friend Picture As PictureBox 'das Toolboxelement
        Public Sub CreateItem(ByVal Image As Image, ByVal Size As Byte, ByVal UserDefKey As String)

            ItemsCount += 1

            itemnum = ItemsCount
            Picture = New PictureBox
            Picture.Name = UserDefKey & "_" & Trim(Str(ItemsCount))
            Picture.Top = 0
            If Size = 0 Then Size = CType(Image.Width, Byte)
            If Size > ToolbarSize Then ToolbarSize = Size
            Try

                Picture.Image = Image.GetThumbnailImage(Size, Size, Nothing, IntPtr.Zero)
            Catch ex As Exception
            End Try
            Picture.Left = CInt(Toolbarwidth)
            Picture.Width = Size
            Picture.Height = Size
            Toolbarwidth += Size
            Key = UserDefKey

        End Sub
    End Structure
    Public Structure StyleSettings
        ''' <summary>
        ''' Bit mask of ChangeStyle values. SizeCtl copies a field from an incoming style only when
        ''' its bit is set, so a style with Change 0 alters nothing.
        ''' </summary>
        Public Change As ChangeStyle
        'Rahmenstil: 
        Public FillStyle As System.Drawing.Drawing2D.HatchStyle
        Public FillForeColor As System.Drawing.Color
        Public FillBackColor As System.Drawing.Color

        Public MarkerFillColor As System.Drawing.Color
        Public MarkerBorderColor As System.Drawing.Color
        Public MarkerBorderWidth As Long
        Public MarkerSize As Long

        'farbe der toolbarhintergründe
        Public ToolbarBackColor As System.Drawing.Color

        Public SnapX As Long
        Public SnapY As Long

        'wird der originalcontrol gesperrt?
        Public DisableControl As Boolean

        'bei welcher Maus darf der Marker (oder Control) aktiviert (deaktiveirt) 
        'werden?
        Public MouseAction As MouseButtons

        ''' <summary>
        ''' When False, SizeCtl sets the toolbar height to 0 and keeps all toolbox items off the
        ''' frame.
        ''' </summary>
        Public ShowToolbox As Boolean

        ''' <summary>
        ''' Defaults are filled only when this constructor runs. A structure created without it has
        ''' every field at zero, Nothing or an empty colour, and that includes Change.
        ''' </summary>
        Public Sub New(ByVal xLoad As Boolean)
            Me.MarkerSize = 5
            Me.SnapX = 10
            Me.SnapY = 10

            Me.FillForeColor = System.Drawing.Color.Black
            Me.FillBackColor = System.Drawing.Color.White
            Me.FillStyle = System.Drawing.Drawing2D.HatchStyle.LightDownwardDiagonal

            Me.MarkerFillColor = Color.Transparent
            Me.MarkerBorderColor = Color.Black
            Me.MarkerBorderWidth = 2

            ' Sizers.xcontmdown tests this with And against the pressed button, so a combination
            ' such as Left Or Right lets either button toggle the marker.
            Me.MouseAction = MouseButtons.Right
            Me.DisableControl = True
            Me.ShowToolbox = True
            Me.ToolbarBackColor = Color.Transparent
        End Sub
    End Structure

    ''' <summary>
    ''' Group values are the OR of their members: Fill &amp;H7 = 1 Or 2 Or 4, Marker &amp;H3C0 =
    ''' &amp;H40 Or &amp;H80 Or &amp;H100 Or &amp;H200, Snap &amp;H3000 = &amp;H1000 Or &amp;H2000.
    ''' Size_and_fill_style &amp;H303007 = Fill Or Snap Or MouseAction Or DisableControl.
    ''' ToolbarBackColor is not part of Marker.
    ''' </summary>
    Public Enum ChangeStyle
        Fill = &H7
        FillStyle = 1
        FillForeColor = 2
        FillBackcolor = 4

        Marker = &H3C0
        Markersize = &H40
        MarkerBorderWidth = &H80
        MarkerFillColor = &H100
        MarkerBorderColor = &H200
        ToolbarBackColor = &H400

        Snap = &H3000
        SnapX = &H1000
        SnapY = &H2000

        MouseAction = &H100000
        DisableControl = &H200000
        ShowToolbox = &H400000

        Size_and_fill_style = &H303007

    End Enum
End Module
