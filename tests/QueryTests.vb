''' <summary>Jobs 8 and 9: INTERROGA, the operator's own registrations, and INTERROGA PER BOLLA.</summary>
Public Class QueryTests

    <Fact>
    Sub F9_lists_the_operators_registrations_newest_first()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        ' Operator 1001 starts and ends work on 123, then 1002 starts on 124, then 1001 signs back
        ' in, so the list must hold only 1001's two registrations.
        Shop.StartWork(main, "202600123")
        Shop.FinishWork(main, "10")
        Shop.Enter(main, main.txtOperatorBadge, "1002")
        Shop.StartWork(main, "202600124")
        Shop.Enter(main, main.txtOperatorBadge, "1001")

        Shop.Press(main, Keys.F9)
        Dim query As frmQuery = Shop.Shown(Of frmQuery)()
        Assert.Equal("", query.lblMessages.Text)
        ' The reason column joins code and description as "10 - LAVORO COMPLETATO" and stays empty
        ' for a start.
        Assert.Equal({({"FINE LAV", "CM-2026-01", "OC/2026/45", "TORN/TORNITURA", "10 - LAVORO COMPLETATO"}),
                      ({"INIZIO LAV", "CM-2026-01", "OC/2026/45", "TORN/TORNITURA", ""})},
                     Shop.Grid(query.dgv, "TipoReg", "Commessa", "Ordine", "Operazione", "Causale"))
        ' F11 hides the query screen and main comes back into view.
        Shop.Press(query, Keys.F11)
        Assert.False(query.Visible)
        Assert.True(main.Visible)
    End Sub

    <Fact>
    Sub F10_lists_the_registrations_of_a_slip_with_their_operators()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        ' The phase of 124 is closed, then the reopening dialog is confirmed, so the start writes
        ' a reopening and a start after the closing.
        Shop.ClosePhase(main, "202600124")
        Shop.Answer(Of frmRiapJob)(Keys.F10)
        Shop.StartWork(main, "202600124")

        Shop.Press(main, Keys.F10)
        Dim query As frmQueryOrder = Shop.Shown(Of frmQueryOrder)()
        Shop.Enter(query, query.txtBill, "202600124")
        Assert.Equal("2026.124", query.lblBolla.Text)
        Assert.Equal("CM-2026-01 COMMESSA ALBERI", query.lblCommessa.Text)
        ' Newest first: the start, the reopening, then the closing, each by the operator who wrote
        ' it.
        Assert.Equal({({"MARIO ROSSI", "INIZIO LAV"}), ({"MARIO ROSSI", "RIAPERTURA"}), ({"MARIO ROSSI", "CHIUSURA"})},
                     Shop.Grid(query.dgv, "Operatore", "TipoReg"))
        ' A found slip moves the focus to the grid.
        Assert.Same(query.dgv, query.ActiveControl)
    End Sub

    <Fact>
    Sub F10_refuses_a_bad_or_unknown_slip_and_an_empty_code_moves_to_the_grid()
        Shop.Begin()
        Dim main As MainForm = Shop.SignIn("1001")
        Shop.Press(main, Keys.F10)
        Dim query As frmQueryOrder = Shop.Shown(Of frmQueryOrder)()
        ' "12AB" holds letters, so it is refused for its format before any lookup.
        Shop.Enter(query, query.txtBill, "12AB")
        Assert.Equal("IL CODICE BOLLA [12AB] NON E' DI FORMATO VALIDO", query.lblMessages.Text)
        ' A well-formed code with no slip behind it gets its own message and an empty grid.
        Shop.Enter(query, query.txtBill, "202699999")
        Assert.Equal("BOLLA [202699999] INESISTENTE", query.lblMessages.Text)
        Assert.Empty(Shop.Grid(query.dgv, "ID"))
        ' An empty code gives no message and only moves the focus to the grid.
        Shop.Enter(query, query.txtBill, "")
        Assert.Same(query.dgv, query.ActiveControl)
    End Sub

End Class
