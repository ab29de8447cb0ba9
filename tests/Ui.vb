Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives WinForms from the tests: each test body runs on a thread of its own, behind a timer
''' that closes every message box that opens (the testversion notice among them).
''' </summary>
Module Ui
    Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim worker As New Threading.Thread(Sub()
                                     Dim closer As New Timer With {.Interval = 50}
                                     AddHandler closer.Tick, Sub() CloseBoxes()
                                     closer.Start()
                                     Try
                                         body()
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                     ' The registry is shared by every Sizers: empty it for the next test.
                                     Call New JRActiveSizer.Sizers().UnRegcontrol()
                                     closer.Dispose()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                         f.Dispose()
                                     Next
                                 End Sub)
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        worker.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Calls a control's protected On... method, as a real event would.</summary>
    Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Sub MouseDown(ByVal target As Control, ByVal button As MouseButtons)
        Raise(target, "OnMouseDown", New MouseEventArgs(button, 1, 1, 1, 0))
    End Sub

    ''' <summary>The marker frame that a shown marker adds to the control's parent.</summary>
    Function Overlay(ByVal target As Control) As Control
        Return target.Parent.Controls.Cast(Of Control)().First(Function(c) c.Name = "sizer" AndAlso c.Bounds.Contains(target.Bounds))
    End Function

    Function Items(ByVal frame As Control) As PictureBox()
        Return frame.Controls.OfType(Of PictureBox)().ToArray()
    End Function

    ''' <summary>
    ''' Hovers the frame at (x, y) to pick the handle, presses there, moves the pointer by each
    ''' step in turn and releases.
    ''' </summary>
    Sub Drag(ByVal frame As Control, ByVal x As Integer, ByVal y As Integer, ByVal ParamArray steps As Size())
        Dim start As New Point(400, 300)
        Raise(frame, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        Cursor.Position = start
        Raise(frame, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        For Each d As Size In steps
            Cursor.Position = start + d
            Raise(frame, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x + d.Width, y + d.Height, 0))
        Next
        Raise(frame, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Private Sub CloseBoxes()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If f.Modal Then f.Close()
        Next
    End Sub
End Module
