' Public entry point that makes controls resizable. RegControl stores one SizeCtl per control in a
' Shared Collection keyed by the control's Name and hooks the control's MouseDown. A mouse-down
' with a button allowed by that control's MouseAction toggles its marker, and without Multiselect
' every other marker is hidden first. Style, RefreshStyle and CreateCustomToolbox forward to one
' registered SizeCtl or to all of them. SizeCtl reports back through the Raise methods, which fire
' this class's events. All instances share the collection, so control names must be distinct
' across them.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Public Class Sizers
    Implements IDisposable
    Private ctrl As Control

    Public Event xResized(ByVal SizeableControl As Control, ByVal NewWidth As Long, ByVal NewHeight As Long, ByVal ChangedPos As Boolean, ByVal NewLeft As Long, ByVal NewTop As Long)
    'Änderung der Pos des Objekts
    Public Event xMoved(ByVal SizeableControl As Control, ByVal NewLeft As Long, ByVal NewTop As Long)
    Public Event xToolBox_Clicked(ByVal SizeableControl As Control, ByVal UserDefKey As String)

    Private mystyle As StyleSettings

    Public Sub New()
        MsgBox("testversion")
    End Sub 
 
    ''' <summary>
    ''' Unregisters the controls that this instance registered; those of other instances stay.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Runs from Count down to 1 because Collection indexes start at 1 and each unregistration
        ' removes an item. A forward loop would shift the indexes of the items not yet visited.
        For i As Integer = m_controls.Count To 1 Step -1
            Dim sizerobject As SizeCtl = CType(m_controls(i), SizeCtl)
            If sizerobject.myparent Is Me Then UnRegcontrol(sizerobject.refcontrol)
        Next
        Finalize()

        GC.SuppressFinalize(Me)
    End Sub   

    'auch bei mehreren steuerelementen kann immer nur eines
    'editiert (showhidemarker) werden

    'true: mehrere controls dürfen aktiviert (showhidemarker) sein
    'false: alle aktivierte controls die nicht gerade editiert werden,
    'werden deaktiviert
    Private m_multiselect As Boolean = False
    Public Property Multiselect() As Boolean
        Get 
            Return m_multiselect 
        End Get
        Set
            m_multiselect = value 
        End Set
    End Property

    ''' <summary>
    ''' A lookup with an unregistered name throws. The Try blocks in this class treat that exception
    ''' as meaning the control is not registered.
    ''' </summary>
    Private Shared m_controls As New Collection() 

    Public ReadOnly Property SizeableControls() As Collection
        Get
            Try
                Return m_controls
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public ReadOnly Property [SizeableControls](ByVal RegControl As Control) As SizeCtl
        Get
            Try
                Return CType(m_controls.Item(RegControl.Name), SizeCtl)
            Catch ex As Exception
                ' Returns Nothing for an unregistered control.
                Return Nothing

            End Try
        End Get
    End Property      
    Public WriteOnly Property Style() As StyleSettings
        Set(ByVal Value As StyleSettings)
            ' Covers every registered control, including those of other Sizers instances. Each
            ' stored style is replaced whole, and the merge that follows only clears Change and
            ' redraws shown frames.
            For Each sizerobject As SizeCtl In m_controls
                sizerobject.xmystyle = Value
                sizerobject.RefreshStyle(Value)
            Next
        End Set
    End Property

    Public Property [Style](ByVal SizeableControl As Control) As StyleSettings
        Get
            Try
                Return CType(m_controls(SizeableControl.Name).Style, StyleSettings)
            Catch ex As Exception
                ' StyleSettings is a structure, so this yields an all-default value rather than a
                ' null reference.
                Return Nothing
            End Try
        End Get
        Set(ByVal Value As StyleSettings)
            'klasse für jedes control speichert style
            'muss über objekt-methode geschehen
            m_controls(SizeableControl.Name).Style = Value
            'aktuelle config
            'der auch für bereits angezeigte marker greift
            m_controls(SizeableControl.Name).RefreshStyle(Value)
        End Set        
    End Property

    Public Sub RegControl(ByVal xSizeableControl As Control)
        Try
            ' Reading the item throws when the name is not registered, and registration happens
            ' only in that Catch. A name already present is left as it is, even when a new style
            ' is passed.
            Dim myguid As Object = m_controls(xSizeableControl.Name).GetType.GUID

        Catch ex As Exception

            AddHandler xSizeableControl.MouseDown, AddressOf xcontmdown
            ' mystyle is the style last given to the two-argument overload. If none was given, its
            ' Change is 0, so the SizeCtl keeps pure defaults.
            Dim myobj As New SizeCtl(xSizeableControl, mystyle, Me)
            m_controls.Add(myobj, xSizeableControl.Name)

        End Try
    End Sub

    Public Sub RegControl(ByVal xSizeableControl As Control, ByVal UserDefStyle As StyleSettings)
        ' Stored in the instance, so later one-argument calls reuse this style as well.
        mystyle = UserDefStyle
        RegControl(xSizeableControl)
    End Sub

    Public Function UnRegcontrol() As Boolean
        Dim mycontrol As SizeCtl
        Dim ret As Boolean = False
        Dim whilecondition As Boolean = True
        ' Collection indexes start at 1; item 1 is removed until access or its removal fails,
        ' and True is returned only when the collection ended empty.
        Do
            Try
                mycontrol = CType(m_controls(1), SizeCtl)
                If UnRegcontrol(mycontrol.refcontrol) = False Then Exit Do
            Catch ex As Exception
                If m_controls.Count = 0 Then ret = True
                whilecondition = False
            End Try
        Loop While whilecondition = True
        Return ret
    End Function

    ''' <summary>
    ''' Returns False and changes nothing when the name is not registered, because the first lookup
    ''' throws. Disposing first hides a shown marker and restores the control's Enabled state before
    ''' the item leaves the collection.
    ''' </summary>
    Public Function UnRegcontrol(ByVal SizeableControl As Control) As Boolean
        Dim ret As Boolean = False
        Try
            'sichern/ keinen speicherverlust.
            m_controls.Item(SizeableControl.Name).dispose()

            m_controls.Remove(SizeableControl.Name)

            RemoveHandler SizeableControl.MouseDown, AddressOf xcontmdown

            ret = True
        Catch ex As Exception
        End Try

        Return ret
    End Function
 
    Public Sub CreateCustomToolbox(ByVal MyToolbox As Toolbox)
        For Each sizerobject As SizeCtl In m_controls
            sizerobject.CreateCustomToolbox(MyToolbox)
        Next
    End Sub

    ''' <summary>
    ''' Returns True on success. A failure falls through to the end, and the function returns False.
    ''' </summary>
    Public Function CreateCustomToolbox(ByVal MyToolbox As Toolbox, ByVal SizeableControl As Control) As Boolean 
        Try
            m_controls(SizeableControl.Name).CreateCustomToolbox(MyToolbox)
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Sub RefreshStyle(ByVal NewStyle As StyleSettings)
        For Each mysizerctl As SizeCtl In m_controls
            mysizerctl.RefreshStyle(NewStyle)
        Next
    End Sub

    ''' <summary>
    ''' Returns False when the control is not registered.
    ''' </summary>
    Public Function RefreshStyle(ByVal NewStyle As StyleSettings, ByVal SizeableControl As Control) As Boolean
        Dim ret As Boolean = False
        Try
            m_controls(SizeableControl.Name).RefreshStyle(NewStyle)

            ret = True
        Catch ex As Exception
        End Try
        Return ret
    End Function

    Friend Sub RaiseMoved(ByVal xcontrol As Control, ByVal newleft As Long, ByVal newtop As Long)
        RaiseEvent xMoved(xcontrol, newleft, newtop)
    End Sub

    Friend Sub RaiseResized(ByVal xcontrol As Control, ByVal newwidth As Long, ByVal newheight As Long, ByVal changepos As Boolean, ByVal newleft As Long, ByVal newtop As Long)
        RaiseEvent xResized(xcontrol, newwidth, newheight, changepos, newleft, newtop)
    End Sub

    Friend Sub RaiseToolboxClicked(ByVal xcontrol As Control, ByVal Key As String)
        RaiseEvent xToolBox_Clicked(xcontrol, Key)
    End Sub
 
    Private Sub xcontmdown(ByVal sender As Object, ByVal e As MouseEventArgs) 

        ' The sender is found by its Name in the shared collection.
        Dim mycontrol As SizeCtl = CType(m_controls(sender.Name()), SizeCtl)


        'wenn nicht multiselect, dann alle anderen sizesupport ctls deaktivieren
        If m_multiselect = False Then

            For Each sOtherSupp As SizeCtl In SizeableControls

                ' Handles compare the underlying windows, so the clicked control keeps its marker
                ' while every other marker is hidden.
                If sOtherSupp.refcontrol.Handle <> mycontrol.refcontrol.Handle Then
                    sOtherSupp.Visible = False

                End If
            Next
        End If

        ' MouseButtons are bit flags. With MouseAction set to Right, a left-click gives 0 and
        ' toggles nothing, though the other markers were already hidden above.
        If (mycontrol.xmystyle.MouseAction And e.Button) Then
            mycontrol.ShowHideMarker()
        End If
    End Sub

End Class
