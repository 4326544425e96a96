''' <summary>Job 6: FINE LAVORO, its reason code and the notes that a reason asks for.</summary>
Public Class FinishWorkTests

    <Fact>
    Sub A_known_reason_and_F10_write_the_end_of_the_open_work()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        ' With no work started, F7 opens no end screen and only reports that this operator has
        ' none open.
        Shop.Press(main, Keys.F7)
        Assert.Equal("NESSUNA ATTIVITA' APERTA DALL'OPERATORE CORRENTE", main.lblMessages.Text)

        Shop.StartWork(main, "202600123")
        Shop.Press(main, Keys.F7)
        ' The end screen loads the open work by itself: the scanned slip 202600123 shows as year
        ' 2026, number 123, with the operation the work was started on.
        Dim finish As frmEndJob = Shop.Shown(Of frmEndJob)()
        Assert.Equal("2026.123", finish.txtBill.Text)
        Assert.Equal("TORN TORNITURA", finish.lblOperazione.Text)
        ' Reason 10 is known and allowed for this operation, so its description appears and F10
        ' can save.
        Shop.Enter(finish, finish.txtCausale, "10")
        Assert.Equal("LAVORO COMPLETATO", finish.lblDesCausale.Text)
        Shop.Press(finish, Keys.F10)

        ' Each entry reads "CAUSALE operator year.number" in feedback order: the start (1) stays
        ' and the end (2) follows it, both by operator 1 on slip 2026.123.
        Assert.Equal({"1 1 2026.123", "2 1 2026.123"}, Shop.Registrations())
        ' Single requires exactly one end feedback. It keeps the typed reason 10, with 1 as
        ' CAUSALEMOV. Convert.ToString turns a null NOTELAV into "", so the empty notes pass
        ' whether the column holds null or an empty string.
        Assert.Equal({"10", "1", ""}, Shop.Rows("SELECT CAUSALEOPER, CAUSALEMOV, NOTELAV FROM TDA_FEEDBACK WHERE CAUSALE = @p0", 2).Single().Select(Function(v) Convert.ToString(v)))
        Assert.StartsWith("REGISTRATA FINE ATTIVITA' PER BOLLA [2026.123]", main.lblMessages.Text)
        ' The end closes the work, so a second F7 finds none open.
        Shop.Press(main, Keys.F7)
        Assert.Equal("NESSUNA ATTIVITA' APERTA DALL'OPERATORE CORRENTE", main.lblMessages.Text)
    End Sub

    <Fact>
    Sub Work_on_a_slip_gone_from_the_view_still_ends()
        Shop.Begin()
        ' A start of work on slip 2026.999, which the view no longer lists.
        Shop.StartWithoutTimeRow(2026, 999)
        Dim main As MainForm = Shop.SignIn("1001")
        Shop.FinishWork(main, "20")
        ' Registrations lists only feedbacks that have a time row, so the start is absent. The end
        ' alone, by operator 1 on 2026.999, shows that the open work was still found.
        Assert.Equal({"2 1 2026.999"}, Shop.Registrations())
    End Sub

    <Fact>
    Sub A_reason_that_is_not_a_number_is_unknown_or_not_allowed_is_refused()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        Shop.StartWork(main, "202600123")
        Shop.Press(main, Keys.F7)
        Dim finish As frmEndJob = Shop.Shown(Of frmEndJob)()
        ' With a pool of one connection, a connection left open by a refusal stops the next one.
        Settings.ConnectionString &= ";Max Pool Size=1;Connect Timeout=3"
        ' Letters, a decimal, a number with no reason behind it, and reason 20, which exists but
        ' not for this operation; each one must also leave OK disabled.
        For Each refused As String() In {({"A1", "CAUSALE NON VALIDA"}), ({"1.5", "CAUSALE NON VALIDA"}), ({"99", "CAUSALE NON VALIDA"}), ({"20", "CAUSALE NON AMMESSA PER L'OPERAZIONE"})}
            Shop.Enter(finish, finish.txtCausale, refused(0))
            Assert.Equal(refused(1), finish.lblMessages.Text)
            Assert.False(finish.btnOK.Enabled)
        Next
        ' F10 while the reason is refused writes nothing beyond the start.
        Shop.Press(finish, Keys.F10)
        Assert.Equal({"1 1 2026.123"}, Shop.Registrations())
        Shop.Press(finish, Keys.F11)
        Assert.Equal("REGISTRAZIONE FINE LAVORAZIONE ANNULLATA", main.lblMessages.Text)
    End Sub

    <Fact>
    Sub A_reason_that_needs_notes_saves_only_with_them()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        Shop.StartWork(main, "202600123")
        Shop.Press(main, Keys.F7)
        Dim finish As frmEndJob = Shop.Shown(Of frmEndJob)()
        Shop.Enter(finish, finish.txtCausale, "30")

        ' Reason 30 asks for notes. The notes dialog is confirmed empty, so nothing is saved and
        ' the end screen stays open.
        Shop.Answer(Of frmNoteLav)(Keys.F10)
        Shop.Press(finish, Keys.F10)
        Assert.Equal({"1 1 2026.123"}, Shop.Registrations())
        Assert.True(finish.Visible)

        Shop.Answer(Of frmNoteLav)(Keys.F10, Sub(notes) notes.txtNoteLav.Text = "CUSCINETTO ROTTO")
        Shop.Press(finish, Keys.F10)
        ' With notes typed, the end saves them, with 3 as CAUSALEMOV for reason 30.
        Assert.Equal({"30", "3", "CUSCINETTO ROTTO"}, Shop.Rows("SELECT CAUSALEOPER, CAUSALEMOV, NOTELAV FROM TDA_FEEDBACK WHERE CAUSALE = @p0", 2).Single().Select(Function(v) Convert.ToString(v)))
        ' The shared notes are emptied after the save, so they cannot carry over into a later end.
        Assert.Equal("", Globali.NoteLavorazione)
    End Sub

End Class
