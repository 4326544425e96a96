''' <summary>Jobs 4 and 5: INIZIO LAVORO, and the reopening of a closed phase on the way.</summary>
Public Class StartWorkTests

    <Fact>
    Sub A_scanned_slip_and_F10_write_the_start_of_work()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        Shop.Press(main, Keys.F6)
        Dim begin As frmBeginJob = Shop.Shown(Of frmBeginJob)()
        ' The slip 202600123 fills the order, operation and job labels before anything is written.
        Shop.Enter(begin, begin.txtBill, "202600123")
        Assert.Equal("CM-2026-01 COMMESSA ALBERI", begin.lblCommessa.Text)
        Assert.Equal("TORN TORNITURA", begin.lblOperazione.Text)
        Assert.StartsWith("[2026.123]  OC/2026/45/OP/310", begin.lblOrder.Text)
        ' F10 saves the start.
        Shop.Press(begin, Keys.F10)

        ' One feedback with CAUSALE ILAV_CAU, its detail and its time row, under one number.
        Assert.Equal({"1 1 2026.123"}, Shop.Registrations())
        ' After saving, the start screen is hidden and main reports the slip as year.number.
        Assert.StartsWith("REGISTRATA INIZIO ATTIVITA' PER BOLLA [2026.123]", main.lblMessages.Text)
        Assert.False(begin.Visible)
        Assert.True(main.Visible)

        ' Work is open now: a second start is refused.
        Shop.Press(main, Keys.F6)
        Assert.StartsWith("ATTENZIONE: L'OPERATORE CORRENTE HA GIA' UNA ATTIVITA' IN CARICO", main.lblMessages.Text)
    End Sub

    <Fact>
    Sub A_bad_or_unknown_slip_is_refused_and_F11_cancels()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        Shop.Press(main, Keys.F6)
        Dim begin As frmBeginJob = Shop.Shown(Of frmBeginJob)()
        ' A letter in "2026A" fails the format check, and OK stays disabled.
        Shop.Enter(begin, begin.txtBill, "2026A")
        Assert.Equal("IL CODICE BOLLA [2026A] NON E' DI FORMATO VALIDO", begin.lblMessages.Text)
        Assert.False(begin.btnOK.Enabled)
        ' A well-formed but unknown slip also keeps OK disabled.
        Shop.Enter(begin, begin.txtBill, "202699999")
        Assert.Equal("BOLLA [202699999] INESISTENTE", begin.lblMessages.Text)
        Assert.False(begin.btnOK.Enabled)
        ' F10 with OK disabled writes nothing, and F11 then cancels the start.
        Shop.Press(begin, Keys.F10)
        Shop.Press(begin, Keys.F11)
        Assert.Equal("REGISTRAZIONE INIZIO LAVORAZIONE ANNULLATA", main.lblMessages.Text)
        Assert.Empty(Shop.Registrations())
    End Sub

    <Fact>
    Sub A_closed_phase_is_reopened_with_APRI_before_the_start()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        ' The closing writes a feedback with CAUSALE 4 on slip 2026.124.
        Shop.ClosePhase(main, "202600124")

        Dim closedBy As String = Nothing
        Dim closedOn As String = Nothing
        ' The dialog's closer and closing date are read before F10 confirms the reopening.
        Shop.Answer(Of frmRiapJob)(Keys.F10, Sub(dialog)
                                                 closedBy = dialog.lblOperat.Text
                                                 closedOn = dialog.lblDataChiusura.Text
                                             End Sub)
        Shop.StartWork(main, "202600124")
        ' The closer is shown surname first, unlike the main screen's "MARIO ROSSI".
        Assert.Equal("ROSSI MARIO", closedBy)
        ' Only the part before the first space is compared, as today's short date, since the phase
        ' was closed in this same test.
        Assert.Equal(Now.ToShortDateString(), closedOn.Split(" "c)(0))
        ' The closing (4), then the reopening (3) and the start (1).
        Assert.Equal({"4 1 2026.124", "3 1 2026.124", "1 1 2026.124"}, Shop.Registrations())
        Assert.StartsWith("REGISTRATA INIZIO ATTIVITA' PER BOLLA [2026.124]", main.lblMessages.Text)
    End Sub

    <Fact>
    Sub ANNULLA_on_a_closed_phase_writes_nothing()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        Dim asked As Boolean = False
        ' F11 answers the reopening dialog with ANNULLA.
        Shop.Answer(Of frmRiapJob)(Keys.F11, Sub(dialog) asked = True)
        ' Slip 125's phase is in state 2: closed with no closing feedback.
        Shop.StartWork(main, "202600125")
        ' The dialog is asked even though no closing feedback exists; refusing it writes nothing
        ' and leaves the start screen open.
        Assert.True(asked)
        Assert.Empty(Shop.Registrations())
        Assert.True(Shop.Shown(Of frmBeginJob)().Visible)
    End Sub

End Class
