' Tests that need a real form shown on the X display, with a window manager that makes it active.
Public Class ShownFormTests

    ' Runs the form under Application.Run and each step on a timer tick until it returns True.
    Private Shared Sub RunSteps(ByVal form As Form, ByVal ParamArray steps() As Func(Of Boolean))
        ' Each tick tries the current step, and a step that returns False is retried on the next
        ' tick, so a step can wait for activation or focus.
        Dim timer As New Timer With {.Interval = 250}
        Dim index As Integer = 0, ticks As Integer = 0
        AddHandler timer.Tick, Sub()
                                   ticks += 1
                                   If index < steps.Length AndAlso steps(index)() Then index += 1
                                   ' 60 ticks of 250 ms cap the run at about 15 seconds, and
                                   ' closing the form ends Application.Run either way.
                                   If index = steps.Length OrElse ticks > 60 Then timer.Stop() : form.Close()
                               End Sub
        ' Starting the timer on Shown means the first step always sees a visible form.
        AddHandler form.Shown, Sub() timer.Start()
        Application.Run(form)
        ' An index below steps.Length means a step never returned True before the cap.
        Assert.True(index = steps.Length, "stopped at step " & index)
    End Sub

    ' The screen over the place where a balloon of the box shows, above its top-left corner.
    Private Shared Function BalloonArea(ByVal b As Box) As Bitmap
        Dim image As New Bitmap(150, 50)
        Using g As Graphics = Graphics.FromImage(image)
            ' The offset (20, -62) from the box's client origin lies above the box, where the
            ' balloon appears. The same 150 by 50 area is captured before and after.
            g.CopyFromScreen(b.PointToScreen(New Point(20, -62)), Point.Empty, image.Size)
        End Using
        Return image
    End Function

    ''' <summary>
    ''' Counts the pixels that differ between two captures of the same size, looping over the size
    ''' of before.
    ''' </summary>
    Private Shared Function Changed(ByVal before As Bitmap, ByVal after As Bitmap) As Integer
        Dim count As Integer = 0
        For x As Integer = 0 To before.Width - 1
            For y As Integer = 0 To before.Height - 1
                If before.GetPixel(x, y) <> after.GetPixel(x, y) Then count += 1
            Next
        Next
        Return count
    End Function

    ' It also looks for the balloon that the failed Leave check shows while ShowMessage is True.
    <Fact>
    Sub EnterMovesFocusOnAndRunsTheLeaveCheck()
        Dim form As New Form With {.ClientSize = New Size(300, 200)}
        Dim first As New Box With {.InputType = Kind.IntegerNumeric, .Text = "abc", .Top = 100}
        Dim second As New Box With {.Top = 150}
        form.Controls.AddRange({first, second})
        Dim messages As New List(Of String)
        AddHandler first.OnVaidationError, Sub(m) messages.Add(m)
        Dim before As Bitmap = Nothing, after As Bitmap = Nothing
        RunSteps(form,
                 Function()
                     ' Keys sent before the form is active and the box has focus would go
                     ' elsewhere, so the step waits for both.
                     If Form.ActiveForm IsNot form OrElse Not first.Focused Then Return False
                     before = BalloonArea(first)
                     ' Enter on the first box moves focus onward, which runs its Leave check on
                     ' "abc".
                     SendKeys.Send("{ENTER}")
                     Return True
                 End Function,
                 Function() second.Focused,
                 Function()
                     ' Captured after focus has reached the second box, while the balloon from the
                     ' failed check is expected on screen.
                     after = BalloonArea(first)
                     Return True
                 End Function)
        Assert.Equal({"Integers Values Expected..!!"}, messages)
        Assert.False(first.IsValidated)
        ' More than 500 of the 7500 pixels must change for the test to count it as a balloon.
        Assert.True(Changed(before, after) > 500, "no balloon above the box")
    End Sub

    <Fact>
    Sub PopupBalloonShowsAboveTheBox()
        Dim form As New Form With {.ClientSize = New Size(300, 200)}
        Dim b As New Box With {.Top = 100}
        form.Controls.Add(b)
        Dim before As Bitmap = Nothing, after As Bitmap = Nothing
        RunSteps(form,
                 Function()
                     If Form.ActiveForm IsNot form Then Return False
                     before = BalloonArea(b)
                     ' Called from a tick on the active form, so the balloon has a shown window to
                     ' appear over.
                     b.PopupBalloon("Hello from the host", ToolTipIcon.Warning, "Note")
                     Return True
                 End Function,
                 Function()
                     after = BalloonArea(b)
                     Return True
                 End Function)
        Assert.True(Changed(before, after) > 500, "no balloon above the box")
    End Sub

End Class
