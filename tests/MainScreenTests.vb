Imports System.Drawing
Imports System.Reflection

''' <summary>Jobs 2, 3, 10, 11 and 12: the main screen's sign-in, idle sign-out, quit, hot key and drag.</summary>
Public Class MainScreenTests

    ''' <summary>
    ''' The enabled state of the start, finish, close-phase, query and query-by-slip buttons, in
    ''' that order, so one assertion covers all five.
    ''' </summary>
    Private Shared Function Unlocked(main As MainForm) As Boolean()
        Return {main.btnStartJob.Enabled, main.btnFinishJob.Enabled, main.btnChiudiFase.Enabled, main.btnQuery.Enabled, main.btnQueryOrder.Enabled}
    End Function

    <Fact>
    Sub A_badge_signs_the_operator_in_and_unlocks_the_buttons()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        Assert.Equal("[1001] MARIO ROSSI", main.lblOperatorDescription.Text)
        ' Green marks a signed-in operator; the unknown-badge test below expects the description
        ' to be cleared instead.
        Assert.Equal(Color.LightGreen, main.lblOperatorDescription.BackColor)
        Assert.All(Unlocked(main), Sub(enabled) Assert.True(enabled))
        ' The cached operator's code is 1, not the badge 1001, and 1 is the operator that
        ' Registrations shows on every feedback.
        Assert.Equal("1", GenericCache.CurrentOperator.Code)

        ' A badge typed while a button has the focus goes whole into the badge box: each
        ' character as WM_CHAR to the control that has the focus.
        main.ActiveControl = main.btnStartJob
        ' &H102 is WM_CHAR, sent straight to Control.WndProc so that no key reaches the form's
        ' KeyPreview first.
        For Each c As Char In "1002"
            ' The focus is read again for each character, because after the first one it may be
            ' the badge box rather than the button.
            Dim focused As Control = main.ActiveControl
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(focused, New Object() {Message.Create(focused.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
        Next
        ' Enter then signs in the badge 1002 that was typed while the button held the focus.
        Shop.Press(main, Keys.Return)
        Assert.Equal("[1002] LUCA BIANCHI", main.lblOperatorDescription.Text)
    End Sub

    <Fact>
    Sub An_unknown_badge_locks_the_buttons_and_a_blank_one_changes_nothing()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1002")
        ' A blank badge is ignored: the operator stays signed in and the buttons stay unlocked.
        Shop.Enter(main, main.txtOperatorBadge, "   ")
        Assert.Equal("[1002] LUCA BIANCHI", main.lblOperatorDescription.Text)
        Assert.All(Unlocked(main), Sub(enabled) Assert.True(enabled))

        ' An unknown badge signs the current operator out as well as refusing the new one.
        Shop.Enter(main, main.txtOperatorBadge, "9999")
        Assert.Equal("OPERATORE [9999] NON VALIDO", main.lblMessages.Text)
        Assert.Equal("", main.lblOperatorDescription.Text)
        Assert.Null(GenericCache.CurrentOperator)
        Assert.All(Unlocked(main), Sub(enabled) Assert.False(enabled))
        ' With the buttons locked, F6 must not open the start screen.
        Shop.Press(main, Keys.F6)
        Assert.False(Application.OpenForms.OfType(Of frmBeginJob)().Any(Function(f) f.Visible))
    End Sub

    <Fact>
    Sub The_idle_timer_signs_the_operator_out()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        ' The timer that TIMER_OP set up, as its tick reaches it.
        Dim timeout As Object = GetType(MainForm).GetProperty("_timeout", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main)
        ' A start of work that is refused leaves the timer running.
        Shop.StartWork(main, "202600123")
        ' Work is already open after StartWork, so this second F6 is the refused start.
        Shop.Press(main, Keys.F6)
        Assert.True(CType(timeout.GetType().GetField("_timer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(timeout), Timer).Enabled)
        ' Tick is called directly, with no sender, instead of waiting out the interval.
        timeout.GetType().GetMethod("Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(timeout, New Object() {Nothing, EventArgs.Empty})
        Assert.Null(GenericCache.CurrentOperator)
        Assert.Equal("", main.lblOperatorDescription.Text)
        Assert.All(Unlocked(main), Sub(enabled) Assert.False(enabled))
    End Sub

    <Fact>
    Sub Quit_closes_every_cached_screen()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        Shop.Press(main, Keys.F9)
        Dim query As frmQuery = Shop.Shown(Of frmQuery)()
        ' F11 only hides the query screen, so it is still cached when main quits.
        Shop.Press(query, Keys.F11)
        ' F11 on main quits, disposing main, the hidden query screen and every entry of the cache.
        Shop.Press(main, Keys.F11)
        Assert.True(main.IsDisposed)
        Assert.True(query.IsDisposed)
        Assert.Empty(WorkerFormsCache.Forms)
    End Sub

    <Fact>
    Sub The_hot_key_brings_the_visible_screens_forward()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        ' Registered as Main registers it, with the shortcut of the settings.
        Dim hotKeys As New HotKeyManager(main.Handle)
        GenericCache.CurrentHotKeyManager = hotKeys
        ' The private OnActivateApplication is bound by name as the handler for the shortcut read
        ' from the settings.
        hotKeys.RegisterKey(Settings.ActivateShortcut, CType([Delegate].CreateDelegate(GetType(HotKeyManager.HotKeyPress), main, "OnActivateApplication"), HotKeyManager.HotKeyPress))
        Shop.Press(main, Keys.F9)
        Dim query As frmQuery = Shop.Shown(Of frmQuery)()
        ' Another form takes the activation, so the query screen coming forward can be observed.
        Using elsewhere As New Form()
            elsewhere.Show()
            elsewhere.Activate()
            Assert.True(Shop.Within(Function() Form.ActiveForm Is elsewhere))

            ' WM_HOTKEY with another id does nothing; with the registered one (the first, 1) the
            ' visible screen comes forward.
            Dim wndProc As MethodInfo = GetType(MainForm).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' 786 is WM_HOTKEY; id 2 was never registered, so for a whole second the active form
            ' must stay the other one.
            wndProc.Invoke(main, New Object() {Message.Create(main.Handle, 786, New IntPtr(2), IntPtr.Zero)})
            Assert.False(Shop.Within(Function() Form.ActiveForm IsNot elsewhere))
            wndProc.Invoke(main, New Object() {Message.Create(main.Handle, 786, New IntPtr(1), IntPtr.Zero)})
            Assert.True(Shop.Within(Function() Form.ActiveForm Is query))
        End Using
        ' Unregistered at the end so the shortcut is not left held for the tests that follow.
        hotKeys.UnregisterAll()
        GenericCache.CurrentHotKeyManager = Nothing
    End Sub

    <Fact>
    Sub Every_screen_can_be_dragged_by_its_title()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        ' Exactly one label named lblTitleBar must sit directly on each screen; a left-button
        ' press at 10,10 on it stands for the start of a drag.
        Dim press As Action(Of Form) = Sub(screen)
                                           Dim title As Label = screen.Controls.OfType(Of Label)().Single(Function(l) l.Name = "lblTitleBar")
                                           GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(title, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
                                       End Sub
        press(main)
        Shop.Press(main, Keys.F6)
        Dim begin As frmBeginJob = Shop.Shown(Of frmBeginJob)()
        press(begin)
        Shop.Enter(begin, begin.txtBill, "202600124")
        ' A started work lets F7 open the end screen in the loop below.
        Shop.Press(begin, Keys.F10)
        ' F7 to F10 open the end, close-phase, query and query-by-slip screens; each is found as
        ' the last visible WorkerForm, checked not to be main, dragged, then closed with F11
        ' before the next.
        For Each key As Keys In {Keys.F7, Keys.F8, Keys.F9, Keys.F10}
            Shop.Press(main, key)
            Dim screen As Form = Application.OpenForms.OfType(Of WorkerForm)().Last(Function(f) f.Visible)
            Assert.NotSame(main, screen)
            press(screen)
            Shop.Press(screen, Keys.F11)
        Next
    End Sub

End Class
