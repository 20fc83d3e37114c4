Imports System.Drawing

' The borderless window's own header and close button. (Minimizing needs a window
' manager, which Xvfb has not.)
Public Class WindowTests
    <Fact>
    Sub Header_Drag_MovesWindow()
        WithForm1(
            Sub(form)
                Dim start = form.Location
                ' The skin reads the real pointer position, so the cursor is first put at the
                ' press point, 20 pixels down and inside the 50-pixel header.
                Cursor.Position = form.PointToScreen(New Point(100, 20))
                Raise(form.FormSkin1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 20, 0))
                ' The drag follows the cursor's move of (30, 25); the coordinates in the event
                ' arguments are not used for moving.
                Cursor.Position += New Size(30, 25)
                Raise(form.FormSkin1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 130, 45, 0))
                Raise(form.FormSkin1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 130, 45, 0))
                ' The form has moved by exactly the cursor's offset.
                Assert.Equal(start + New Size(30, 25), form.Location)
                ' Below the header, the body does not move the window.
                Raise(form.FormSkin1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 300, 0))
                ' The press at Y 300 never turned dragging on, so this move leaves the form where
                ' it was.
                Cursor.Position += New Size(50, 50)
                Raise(form.FormSkin1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 150, 350, 0))
                Assert.Equal(start + New Size(30, 25), form.Location)
            End Sub)
    End Sub

    <Fact>
    Sub Close_WarnsClosesAndDeletesTempBin()
        WithForm1(
            Sub(form)
                ' The click shows a warning before the form closes; Pump then waits until the form
                ' is disposed.
                Click(form.FlatClose1)
                Pump(Function() form.IsDisposed)
                Assert.Equal({"L'application va se fermer. Les tâches en cours vont s'arrêter, les processus '7-Zip' et 'Diskpart' seront terminés."}, Dialogs)
                ' Closing the form also removes the temporary bin folder that InstallStubs set up.
                Assert.False(Directory.Exists(Bin))
            End Sub)
    End Sub
End Class
