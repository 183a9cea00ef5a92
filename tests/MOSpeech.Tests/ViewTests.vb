''' <summary>
''' Checks the form's four views and how they fade, raising its events and ticking its timer by
''' hand. View ticks 20 times to tell the blinking watching icon from the still idle icon, so each
''' View call outside the panel and reading views moves the timer on.
''' </summary>
Public Class ViewTests
    ''' <summary>
    ''' The view as a user sees it: 1 the settings panel, 2 the idle icon, 3 the watching icon,
    ''' which blinks within 20 ticks, 4 the reading view.
    ''' </summary>
    Private Shared Function View(form As F_MAIN) As Integer
        If form.C_V_LIST.Visible Then Return 1
        If form.B_STOP.Visible Then Return 4
        Dim shown As New HashSet(Of Boolean)
        For i = 1 To 20
            Tick(form, 1)
            shown.Add(form.MOSTART.Visible)
        Next
        ' Both states of MOSTART seen within 20 ticks means it blinks.
        Return If(shown.Count = 2, 3, 2)
    End Function

    <Fact>
    Sub DoubleClicksSwitchTheViews()
        StartProgram(Sub(form)
                         Dim onForm As Action = Sub() Raise(form, "OnDoubleClick", EventArgs.Empty)
                         Dim onIcon As Action = Sub() Raise(form.MO, "OnDoubleClick", EventArgs.Empty)
                         ' Ticks until the blink shows, so the double-click lands on a visible
                         ' MOSTART.
                         Dim onBlink As Action = Sub()
                                                     Do Until form.MOSTART.Visible
                                                         Tick(form, 1)
                                                     Loop
                                                     Raise(form.MOSTART, "OnDoubleClick", EventArgs.Empty)
                                                 End Sub
                         ' Windows hands a double-click on the title bar to WndProc as WM_NCLBUTTONDBLCLK.
                         Dim onTitleBar As Action = Sub() Raise(form, "WndProc", Message.Create(form.Handle, &HA3, IntPtr.Zero, IntPtr.Zero))
                         Dim seen As New List(Of Integer) From {View(form)}
                         For Each doubleClick In {onForm, onIcon, onIcon, onBlink, onForm, onTitleBar, onTitleBar, onForm}
                             doubleClick()
                             seen.Add(View(form))
                         Next
                         ' The form toggles between panel and an icon view, the icon between idle
                         ' and watching, and the title bar goes from panel to watching but leaves
                         ' watching as it is.
                         Assert.Equal({1, 3, 2, 3, 2, 1, 3, 3, 1}, seen)
                     End Sub)
    End Sub

    <Fact>
    Sub AnUntouchedPanelShrinksToIdleAfterAMinuteAndATouchStartsTheMinuteAgain()
        StartProgram(Sub(form)
                         For Each touch As Action In {
                             Sub() Raise(form, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 3, 3, 0)),
                             Sub() Raise(form.Label2, "OnClick", EventArgs.Empty),
                             Sub() Raise(form.Label3, "OnClick", EventArgs.Empty),
                             Sub() form.C_V_VOL.SelectedItem = "3"}
                             ' 590 ticks leave the panel open, and each touch starts the count
                             ' again, so the four touches span 2,360 ticks without leaving it.
                             Tick(form, 590)
                             Assert.Equal(1, View(form))
                             touch()
                         Next
                         Tick(form, 590)
                         Assert.Equal(1, View(form))
                         ' The panel gives way between 590 and 610 ticks after the last touch.
                         Tick(form, 20)
                         Assert.Equal(2, View(form))
                     End Sub)
    End Sub

    <Fact>
    Sub IdleAndWatchingFadeToAThirdInAMinuteWhileWatchingBlinks()
        StartProgram(Sub(form)
                         Raise(form, "OnDoubleClick", EventArgs.Empty)
                         Dim blinks As New List(Of String)
                         For i = 1 To 3
                             ' The two icons swap every 10 ticks while watching.
                             Tick(form, 10)
                             blinks.Add($"{form.MO.Visible} {form.MOSTART.Visible}")
                         Next
                         Assert.Equal({"True False", "False True", "True False"}, blinks)
                         ' At 300 ticks, 0.65 fits a straight fall from 1 to 0.3 over 600 ticks: 1
                         ' − 0.7 × 300 / 600.
                         Tick(form, 270)
                         Assert.InRange(form.Opacity, 0.64, 0.66)
                         ' At 700 ticks it is held at the floor of 0.3.
                         Tick(form, 400)
                         Assert.InRange(form.Opacity, 0.29, 0.3)
                         Copy("Full opacity.")
                         Assert.True(Pump(Function() Wavs().Length = 1))
                         Assert.True(form.Opacity > 0.99)

                         ' The watching icon's double-click goes to idle, which fades to the same
                         ' floor.
                         Raise(form.MO, "OnDoubleClick", EventArgs.Empty)
                         Tick(form, 700)
                         Assert.InRange(form.Opacity, 0.29, 0.3)
                         Raise(form, "OnDoubleClick", EventArgs.Empty)
                         Assert.Equal(1, form.Opacity)
                     End Sub)
    End Sub

    <Fact>
    Sub DraggingTheFormMovesItByTheMousesTravel()
        StartProgram(Sub(form)
                         Dim moved = form.Location + New Size(30, 50)
                         ' Screen cursor and event coordinates both travel 30 by 50, matching the
                         ' expected move.
                         Cursor.Position = New Point(200, 200)
                         Raise(form, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                         Cursor.Position = New Point(230, 250)
                         Raise(form, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 35, 55, 0))
                         Assert.Equal(moved, form.Location)
                         ' The click that ends the drag lets the mouse move freely again.
                         Raise(form, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 35, 55, 0))
                         Cursor.Position = New Point(300, 300)
                         ' After the ending click, a move with no button held leaves the form
                         ' where it is.
                         Raise(form, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 105, 105, 0))
                         Assert.Equal(moved, form.Location)
                     End Sub)
    End Sub
End Class
