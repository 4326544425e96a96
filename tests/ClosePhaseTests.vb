''' <summary>Job 7: CHIUDI FASE, and the slips whose phase may not be closed.</summary>
Public Class ClosePhaseTests

    <Fact>
    Sub A_scanned_slip_and_F10_close_the_phase_once()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        ' F8 on the main screen is what brings up the closing screen that Shown returns.
        Shop.Press(main, Keys.F8)
        Dim closing As frmChiusuraFase = Shop.Shown(Of frmChiusuraFase)()
        Shop.Enter(closing, closing.txtBill, "202600124")
        ' The scanned code is the year and then the slip number, so 202600124 is shown as 2026.124
        ' with its leading zeros dropped.
        Assert.Equal("2026.124", closing.lblBolla.Text)
        Assert.Equal("FRES FRESATURA", closing.lblOperazione.Text)
        Shop.Press(closing, Keys.F10)
        ' After F10 exactly one registration exists for this slip. Both the CONSUNTIVO row and its
        ' TEMPI row, joined on the progressive number, carry new phase state 3.
        Assert.Equal({"4 1 2026.124"}, Shop.Registrations())
        Assert.Equal({"3", "3"}, Shop.Rows("SELECT C.NUOVOSTATOFASE, T.NUOVOSTATOFASE FROM TDA_DETTFEEDBACK_CONSUNTIVO C INNER JOIN TDA_DETTFEEDBACK_TEMPI T ON T.RIFPROGRESSIVO = C.RIFPROGRESSIVO WHERE C.NUMEROBOLLA = @p0", 124).Single().Select(Function(v) Convert.ToString(v)))
        Assert.StartsWith("REGISTRATA CHIUSURA FASE PER BOLLA [2026.124]", main.lblMessages.Text)

        ' A second attempt on the same slip must be refused, so the phase is closed only once.
        Shop.Press(main, Keys.F8)
        closing = Shop.Shown(Of frmChiusuraFase)()
        Shop.Enter(closing, closing.txtBill, "202600124")
        ' The refusal names the operator who closed the phase, here the one signed in with badge
        ' 1001, and today's date, and it leaves OK disabled.
        Assert.StartsWith("LA FASE E' GIA' CHIUSA [2026.124]. Operatore: ROSSI MARIO; Data: " & Now.ToShortDateString(), closing.lblMessages.Text)
        Assert.False(closing.btnOK.Enabled)
    End Sub

    <Fact>
    Sub An_unknown_slip_or_one_in_work_is_refused()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1002")
        Shop.StartWork(main, "202600123")
        ' Badge 1002 starts work on slip 123, then badge 1001 takes over and tries to close that
        ' same phase. The refusal names BIANCHI LUCA, the operator whose work is in progress.
        Shop.Enter(main, main.txtOperatorBadge, "1001")
        Shop.Press(main, Keys.F8)
        Dim closing As frmChiusuraFase = Shop.Shown(Of frmChiusuraFase)()
        Shop.Enter(closing, closing.txtBill, "202600123")
        Assert.StartsWith("ATTIVITA' IN CORSO PER LA FASE [2026.123], CHIUSURA NON CONSENTITA. Operatore: BIANCHI LUCA", closing.lblMessages.Text)
        Assert.False(closing.btnOK.Enabled)
        Shop.Enter(closing, closing.txtBill, "202699999")
        Assert.Equal("BOLLA [2026.99999] INESISTENTE", closing.lblMessages.Text)
        ' F10 after the refusals adds nothing: the only registration is the start made with badge
        ' 1002.
        Shop.Press(closing, Keys.F10)
        Assert.Equal({"1 2 2026.123"}, Shop.Registrations())

        ' A start with no time row has no date to show.
        Shop.StartWithoutTimeRow(2026, 124)
        Shop.Enter(closing, closing.txtBill, "202600124")
        ' The exact match pins this wording, which has no semicolon before Data, unlike the
        ' message for a start that has a time row.
        Assert.Equal("ATTIVITA' IN CORSO PER LA FASE [2026.124], CHIUSURA NON CONSENTITA. Operatore: ROSSI MARIO Data: non disponibile", closing.lblMessages.Text)
    End Sub

    <Fact>
    Sub A_failed_insert_leaves_no_part_of_the_closing()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        ' The database refuses the time row, the last of the three.
        Shop.RefusingTimeRows(Sub() Shop.ClosePhase(main, "202600124"))
        Assert.StartsWith("ERRORE NEL SALVATAGGIO: ", Shop.Shown(Of frmChiusuraFase)().lblMessages.Text)
        ' TDA_FEEDBACK stays empty, so the rows written before the refused one are not kept
        ' either.
        Assert.Empty(Shop.Rows("SELECT PROGRESSIVO FROM TDA_FEEDBACK"))
    End Sub

End Class
