' Records the start of work on a production ticket ("bolla") for the current operator. FormShow
' clears the screen and stamps the start time. The operator then scans a ticket code and presses
' Enter, and OnValidateBill looks it up in the ticket view and stores it through SetCurrentOrder.
' OnOK reads the ticket's feedback history to decide whether the phase must be reopened first,
' optionally writes a reopening feedback after frmRiapJob, and then writes the start feedback,
' each in its own transaction. _bollaGenerica, _dateTime and _statoOperazione carry state from
' showing to scanning to saving, and both success and cancel hand control back to MainForm with a
' message.
Imports System.Data.SqlClient


Partial Friend Class frmBeginJob
    Inherits WorkerForm

#Region "Private member vars"
    ''' <summary>
    ''' Ticket selected by the last successful scan, changed only through SetCurrentOrder. It is
    ''' Nothing when no valid ticket is loaded, which OnOK checks before writing.
    ''' </summary>
    Private _bollaGenerica As New BollaGenerica
    ''' <summary>
    ''' Checked by UpdateOKButtonStatus together with the ticket; both must be non-Nothing for that
    ''' method to enable OK.
    ''' </summary>
    Private _machine As Machine
    ''' <summary>
    ''' Taken when the form is shown and used as the timestamp of every feedback row and of the
    ''' final message, so the saved time is the moment the form opened, not the moment OK was
    ''' pressed.
    ''' </summary>
    Private _dateTime As DateTime
    ''' <summary>
    ''' STATOOPERAZIONE of the last ticket found; OnOK treats the value 2 specially when deciding
    ''' whether the phase must be reopened.
    ''' </summary>
    Private _statoOperazione As Integer
#End Region

    ''' <summary>
    ''' Without a current operator the form still becomes visible, but OK is disabled and only the
    ''' error shows. Otherwise every display field and the selected ticket are cleared, so nothing
    ''' from a previous use carries over.
    ''' </summary>
    Friend Overrides Sub FormShow(ByVal message As String)

        'Controllo congruenza CurrentOperator
        If GenericCache.CurrentOperator Is Nothing Then
            lblMessages.Text = "ERRORE - NESSUN OPERATORE CORRENTE"
            DisableAllControls(True)
        Else
            DisableAllControls(False)

            'resetta display e vars
            Me.txtBill.Text = String.Empty
            Me.lblOrder.Text = String.Empty
            Me.lblMessages.Text = String.Empty
            Me.lblCommessa.Text = String.Empty
            Me.lblOperazione.Text = String.Empty
            Me.lblOrdProd.Text = String.Empty
            ' Clearing through SetCurrentOrder also recomputes the OK button, which turns it off
            ' again after the enable just above, because no ticket is selected yet.
            SetCurrentOrder(Nothing)

            'label ora inizio
            _dateTime = DateTime.Now
            'visualizza operatore corrente
            Me.lblOperatorBadge.Text = GenericCache.CurrentOperator.Badge
            Me.lblOperatorDescription.Text = GenericCache.CurrentOperator.Description
            Me.lblInitialDate.Text = _dateTime.Date.ToString("d MMMM yyyy")
            Me.lblInitialTime.Text = _dateTime.ToShortTimeString

            ' The ticket field becomes the active control, which gets the focus when the form is
            ' shown, so the next scan lands there.
            Me.ActiveControl = Me.txtBill
        End If

        Me.Visible = True
    End Sub

    Friend Overrides Sub FormHide()
        Me.Visible = False
    End Sub

#Region "Private member functions"
    ''' <summary>
    ''' Every key is first marked handled and suppressed so F10, F11 and Enter don't reach the
    ''' focused control. The Case Else restores both flags so ordinary typing in the ticket field
    ''' still works. F10 and F11 respect the buttons' Enabled state, while Enter always validates.
    ''' </summary>
    Private Sub frmBeginJob_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        e.Handled = True
        e.SuppressKeyPress = True
        Select Case e.KeyCode
            Case Keys.F10
                If btnOK.Enabled Then OnOK()
            Case Keys.F11
                If btnCancel.Enabled Then OnCancel()
            Case Keys.Return
                ValidateData()
            Case Else
                e.Handled = False
                e.SuppressKeyPress = False
        End Select

    End Sub

    ''' <summary>
    ''' The buttons react on MouseDown rather than Click, so the action fires as soon as the button
    ''' is pressed.
    ''' </summary>
    Private Sub btnOK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseDown
        OnOK()
    End Sub

    Private Sub btnCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCancel.MouseDown
        OnCancel()
    End Sub
    ''' <summary>
    ''' Leaves without touching the database; a ticket already loaded stays in the fields until the
    ''' next FormShow resets them.
    ''' </summary>
    Private Sub OnCancel()
        Me.FormHide()
        WorkerFormsCache.GetForm(Of MainForm)().FormShow("REGISTRAZIONE INIZIO LAVORAZIONE ANNULLATA")
    End Sub
    ''' <summary>
    ''' Validates the request, then on one connection reads the latest feedback, decides whether
    ''' reopening is needed, optionally writes the reopening feedback, and writes the start
    ''' feedback. A non-empty string from ValidaInizioLavoro is shown and stops everything before
    ''' any database access.
    ''' </summary>
    Private Sub OnOK()
        Dim insertFeedback As Boolean = True
        Dim msg As String = ValidaInizioLavoro()
        If msg <> "" Then
            lblMessages.Text = msg
            Exit Sub
        End If
        If _bollaGenerica Is Nothing Then
            lblMessages.Text = "ALCUNI DATI MANCANO PER COMPLETARE L'OPERAZIONE"
            Exit Sub
        End If

        ' Declared outside Try so that Finally can release whatever was created before a failure.
        Dim conn As SqlClient.SqlConnection = Nothing
        Dim cmd As SqlClient.SqlCommand = Nothing
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim tx As SqlTransaction = Nothing
        Try
            conn = New SqlClient.SqlConnection(Settings.ConnectionString)
            conn.Open()
            Dim Riaperta As Boolean
            Dim CausaleFdL As String = ""
            ' Both causal codes come from integer parameters with default -1, converted to strings
            ' so they can be compared with the CAUSALE text read below.
            Dim CausaleRiaperturaFase As String = CStr(Parameters.GetINTParameterValue(Settings.ParametersGroupName, "RIAP_CAU", -1))
            Dim CausaleChiusuraFase As String = CStr(Parameters.GetINTParameterValue(Settings.ParametersGroupName, "CHIUSURA_CAU", -1))

            ' Picks the most recent feedback (highest PROGRESSIVO) for this ticket whose causal is
            ' either the reopening or the closing code, ignoring rows with STATO 4. Only its
            ' CAUSALE is used.
            Dim query As String = _
            "SELECT TOP 1 F.CAUSALE " & _
            "FROM TDA_FEEDBACK F INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO C " & _
            "ON F.PROGRESSIVO=C.RIFPROGRESSIVO " & _
            "WHERE C.ANNOBOLLA=@ANNOBOLLA AND C.NUMEROBOLLA=@NUMEROBOLLA " & _
            "AND F.CAUSALE IN (@CAUSALEAPERTURA,@CAUSALECHIUSURA) AND F.STATO <> 4 ORDER BY PROGRESSIVO DESC"

            cmd = New SqlCommand(query, conn)
            cmd.Parameters.Add("AnnoBolla", SqlDbType.Decimal, 10, "ANNOBOLLA").Value = _bollaGenerica.AnnoBolla
            cmd.Parameters.Add("NumeroBolla", SqlDbType.Decimal, 5, "NUMEROBOLLA").Value = _bollaGenerica.NumeroBolla
            cmd.Parameters.Add("CausaleApertura", SqlDbType.Decimal, 5, "CAUSALEAPERTURA").Value = CausaleRiaperturaFase
            cmd.Parameters.Add("CausaleChiusura", SqlDbType.Decimal, 5, "CAUSALECHIUSURA").Value = CausaleChiusuraFase

            reader = cmd.ExecuteReader()

            ' When no row matches, CausaleFdL stays empty and the decision below falls back to the
            ' operation state alone.
            If reader.Read() Then
                CausaleFdL = CType(reader("Causale"), String)
            End If

            ' The reader must be closed before other commands run on the same connection.
            reader.Close()
            cmd = Nothing
            reader = Nothing

            ' State 2 reopens unless the latest such feedback was a reopening; any other state
            ' reopens only if it was a closing. Examples: state 2 with the closing code as latest
            ' gives True; state 1 with the reopening code gives False; state 2 with no history
            ' gives True.
            If CausaleFdL <> "" Then
                If _statoOperazione = 2 And CausaleFdL <> CausaleRiaperturaFase Then
                    Riaperta = True
                ElseIf _statoOperazione <> 2 And CausaleFdL = CausaleChiusuraFase Then
                    Riaperta = True
                Else
                    Riaperta = False
                End If
            Else
                Riaperta = _statoOperazione = 2
            End If

            If Riaperta Then
                ' The dialog is modal, so execution waits for it. RiapriFase is read afterwards
                ' and decides both whether the reopening rows are written and whether the start is
                ' recorded at all.
                Dim frm As New frmRiapJob(_bollaGenerica.AnnoBolla, _bollaGenerica.NumeroBolla)
                frm.ShowDialog()
                frm.Dispose()
                insertFeedback = RiapriFase
                If RiapriFase Then
                    ' The new key is obtained on the same connection before the transaction
                    ' begins. It is shared by the header and both detail rows below.
                    Dim ProgressivoRiap As Integer = NewProgID(conn, "TDA_FEEDBACK")

                    ' Each feedback is a header row in TDA_FEEDBACK plus detail rows linked
                    ' through RIFPROGRESSIVO, written in one transaction, so an exception midway
                    ' keeps none of them.
                    tx = conn.BeginTransaction()
                    cmd = New SqlClient.SqlCommand("INSERT INTO TDA_FEEDBACK (PROGRESSIVO,TIPO,CAUSALE,CAUSALEOPER,STATO,UTENTEMODIFICA,DATAMODIFICA) " & _
                                                       "VALUES(@Progressivo,@Tipo,@Causale,@CausaleOper,@Stato,@UtenteModifica,@DataModifica)", conn, tx)
                    cmd.Parameters.Add("Progressivo", SqlDbType.Decimal, 10, "PROGRESSIVO").Value = ProgressivoRiap
                    ' The header carries the type from ILAV_TIPO, the causal from RIAP_CAU, state
                    ' 1, a fixed user name and the start timestamp.
                    cmd.Parameters.Add("Tipo", SqlDbType.Decimal, 5, "TIPO").Value = GetINTParameterValue(Settings.ParametersGroupName, "ILAV_TIPO", -1)
                    cmd.Parameters.Add("Causale", SqlDbType.Decimal, 5, "CAUSALE").Value = GetINTParameterValue(Settings.ParametersGroupName, "RIAP_CAU", -1)
                    cmd.Parameters.Add("CausaleOper", SqlDbType.Decimal, 5, "CAUSALEOPER").Value = 0
                    cmd.Parameters.Add("Stato", SqlDbType.SmallInt, 2, "STATO").Value = 1
                    cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UTENTEMDOFICA").Value = "RilevazioneDatiFabbrica"
                    cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DATAMODIFICA").Value = _dateTime
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()


                    cmd = New SqlClient.SqlCommand("INSERT INTO TDA_DETTFEEDBACK_CONSUNTIVO (RIFPROGRESSIVO,DIPENDENTE,ANNOBOLLA,NUMEROBOLLA,GIUSTIFICATIVO,NUOVOSTATOFASE,UTENTEMODIFICA,DATAMODIFICA) VALUES (@RifProgressivo,@Dipendente,@AnnoBolla,@NumeroBolla,@Giustificativo,@NuovoStatoFase,@UtenteModifica,@DataModifica)", conn, tx)
                    cmd.Parameters.Add("RifProgressivo", SqlDbType.Decimal, 10, "RIFPROGRESSIVO").Value = ProgressivoRiap
                    cmd.Parameters.Add("Dipendente", SqlDbType.VarChar, 5, "DIPENDENTE").Value = GenericCache.CurrentOperator.Code
                    cmd.Parameters.Add("AnnoBolla", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = _bollaGenerica.AnnoBolla
                    cmd.Parameters.Add("NumeroBolla", SqlDbType.Int, 4, "NUMEROBOLLA").Value = _bollaGenerica.NumeroBolla
                    cmd.Parameters.Add("Giustificativo", SqlDbType.Decimal, 5, "GIUSTIFICATIVO").Value = GetINTParameterValue(Settings.ParametersGroupName, "ILAV_GIU", -1)
                    ' NUOVOSTATOFASE 1 is written on both detail rows of the reopening, unlike the
                    ' start feedback below, which leaves it out.
                    cmd.Parameters.Add("NuovoStatoFase", SqlDbType.SmallInt, 2, "NUOVOSTATOFASE").Value = 1
                    cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UTENTEMODIFICA").Value = "RilevazioneDatiFabbrica"
                    cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DATAMODIFICA").Value = _dateTime
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()

                    ' A single timing row with IDRIGA 1; its date and time columns both receive
                    ' the full _dateTime.
                    cmd = New SqlClient.SqlCommand("INSERT INTO TDA_DETTFEEDBACK_TEMPI (RIFPROGRESSIVO,IDRIGA,DATARILEVAMENTO,ORARILEVAMENTO,STATO,NUOVOSTATOFASE,UTENTEMODIFICA,DATAMODIFICA) " & _
                                                       "VALUES (@RifProgressivo,@IdRiga,@DataRilevamento,@OraRilevamento,@Stato,@NuovoStatoFase,@UtenteModifica,@DataModifica)", conn, tx)
                    cmd.Parameters.Add("RifProgressivo", SqlDbType.Decimal, 10, "RIFPROGRESSIVO").Value = ProgressivoRiap
                    cmd.Parameters.Add("IdRiga", SqlDbType.Int, 4, "IDRIGA").Value = 1
                    cmd.Parameters.Add("DataRilevamento", SqlDbType.DateTime, 8, "DATARILEVAMENTO").Value = _dateTime
                    cmd.Parameters.Add("OraRilevamento", SqlDbType.DateTime, 8, "ORARILEVAMENTO").Value = _dateTime
                    cmd.Parameters.Add("Stato", SqlDbType.SmallInt, 2, "STATO").Value = 0
                    cmd.Parameters.Add("NuovoStatoFase", SqlDbType.SmallInt, 2, "NUOVOSTATOFASE").Value = 1
                    cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UtenteModifica").Value = "RilevazioneDatiFabbrica"
                    cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DataModifica").Value = _dateTime
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    ' Committed on its own, so the reopening stays saved even if the start
                    ' feedback that follows fails.
                    tx.Commit()
                    ' Cleared so the Catch block does not try to roll back a transaction that is
                    ' already committed.
                    tx = Nothing

                End If
            End If
            ' Reached with insertFeedback True either when no reopening was needed or when the
            ' dialog left RiapriFase True. Otherwise the form stays open with focus back on the
            ' ticket field.
            If insertFeedback Then
                ' Same three-table pattern as the reopening, with the causal taken from ILAV_CAU
                ' and no NUOVOSTATOFASE.
                Dim ProgressivoInizioLav As Integer = NewProgID(conn, "TDA_FEEDBACK")
                tx = conn.BeginTransaction()

                cmd = New SqlClient.SqlCommand("INSERT INTO TDA_FEEDBACK (PROGRESSIVO,TIPO,CAUSALE,CAUSALEOPER,STATO,UTENTEMODIFICA,DATAMODIFICA) " & _
                                                   "VALUES(@Progressivo,@Tipo,@Causale,@CausaleOper,@Stato,@UtenteModifica,@DataModifica)", conn, tx)
                cmd.Parameters.Add("Progressivo", SqlDbType.Decimal, 10, "PROGRESSIVO").Value = ProgressivoInizioLav
                cmd.Parameters.Add("Tipo", SqlDbType.Decimal, 5, "TIPO").Value = GetINTParameterValue(Settings.ParametersGroupName, "ILAV_TIPO", -1)
                cmd.Parameters.Add("Causale", SqlDbType.Decimal, 5, "CAUSALE").Value = GetINTParameterValue(Settings.ParametersGroupName, "ILAV_CAU", -1)
                cmd.Parameters.Add("CausaleOper", SqlDbType.Decimal, 5, "CAUSALEOPER").Value = 0
                cmd.Parameters.Add("Stato", SqlDbType.SmallInt, 2, "STATO").Value = 1
                cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UTENTEMDOFICA").Value = "RilevazioneDatiFabbrica"
                cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DATAMODIFICA").Value = _dateTime
                cmd.ExecuteNonQuery()

                cmd = New SqlClient.SqlCommand("INSERT INTO TDA_DETTFEEDBACK_CONSUNTIVO (RIFPROGRESSIVO,DIPENDENTE,ANNOBOLLA,NUMEROBOLLA,GIUSTIFICATIVO,UTENTEMODIFICA,DATAMODIFICA) " & _
                                                   "VALUES(@RifProgressivo,@Dipendente,@AnnoBolla,@NumeroBolla,@Giustificativo,@UtenteModifica,@DataModifica)", conn, tx)
                cmd.Parameters.Add("RifProgressivo", SqlDbType.Decimal, 10, "RIFPROGRESSIVO").Value = ProgressivoInizioLav
                cmd.Parameters.Add("Dipendente", SqlDbType.VarChar, 5, "DIPENDENTE").Value = GenericCache.CurrentOperator.Code
                cmd.Parameters.Add("AnnoBolla", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = _bollaGenerica.AnnoBolla
                cmd.Parameters.Add("NumeroBolla", SqlDbType.Int, 4, "NUMEROBOLLA").Value = _bollaGenerica.NumeroBolla
                cmd.Parameters.Add("Giustificativo", SqlDbType.Decimal, 5, "GIUSTIFICATIVO").Value = GetINTParameterValue(Settings.ParametersGroupName, "ILAV_GIU", -1)
                cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UTENTEMODIFICA").Value = "RilevazioneDatiFabbrica"
                cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DATAMODIFICA").Value = _dateTime
                cmd.ExecuteNonQuery()

                cmd = New SqlClient.SqlCommand("INSERT INTO TDA_DETTFEEDBACK_TEMPI (RIFPROGRESSIVO,IDRIGA,DATARILEVAMENTO,ORARILEVAMENTO,STATO,UTENTEMODIFICA,DATAMODIFICA) " & _
                                                   "VALUES(@RifProgressivo,@IdRiga,@DataRilevamento,@OraRilevamento,@Stato,@UtenteModifica,@DataModifica)", conn, tx)
                cmd.Parameters.Add("RifProgressivo", SqlDbType.Decimal, 10, "RIFPROGRESSIVO").Value = ProgressivoInizioLav
                cmd.Parameters.Add("IdRiga", SqlDbType.Int, 4, "IDRIGA").Value = 1
                cmd.Parameters.Add("DataRilevamento", SqlDbType.DateTime, 8, "DATARILEVAMENTO").Value = _dateTime
                cmd.Parameters.Add("OraRilevamento", SqlDbType.DateTime, 8, "ORARILEVAMENTO").Value = _dateTime
                cmd.Parameters.Add("Stato", SqlDbType.SmallInt, 2, "STATO").Value = 0
                cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UtenteModifica").Value = "RilevazioneDatiFabbrica"
                cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DataModifica").Value = _dateTime
                cmd.ExecuteNonQuery()
                tx.Commit()

            Else
                txtBill.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            ' On any error the feedback being written is rolled back and the form stays open with
            ' the message. The success path at the end is skipped.
            If tx IsNot Nothing Then tx.Rollback()
            lblMessages.Text = "ERRORE NEL SALVATAGGIO: " & ex.Message
            Exit Sub
        Finally
            ' Finally also runs after the Exit Sub statements in Try and Catch; disposing the
            ' connection closes it.
            If reader IsNot Nothing Then
                reader.Close()
                reader = Nothing
            End If
            If conn IsNot Nothing Then
                conn.Dispose()
                conn = Nothing
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try

        ' Only after a fully saved start does MainForm get a message with the ticket as
        ' year.number, the start time and date, and the operator description.
        If insertFeedback Then
            Me.FormHide()
            WorkerFormsCache.GetForm(Of MainForm)().FormShow(String.Format("REGISTRATA INIZIO ATTIVITA' PER BOLLA [{0}], ALLE ORE {1} DEL {2} DALL'OPERATORE '{3}'", _bollaGenerica.AnnoBolla & "." & _bollaGenerica.NumeroBolla, _dateTime.ToShortTimeString, _dateTime.ToShortDateString, GenericCache.CurrentOperator.Description))
        End If
    End Sub
    ''' <summary>
    ''' Enter from KeyDown lands here, passing the typed text on.
    ''' </summary>
    Private Sub ValidateData()
        OnValidateBill(txtBill.Text)
    End Sub
    ''' <summary>
    ''' The input field is cleared at once so the next scan starts empty, while the scanned code is
    ''' kept for messages. A failed format check, an unknown ticket or any exception all clear the
    ''' selection and disable OK.
    ''' </summary>
    Private Sub OnValidateBill(ByVal codiceBolla As String)

        Dim conn As SqlClient.SqlConnection = Nothing
        Dim cmd As SqlClient.SqlCommand = Nothing
        Dim reader As SqlClient.SqlDataReader = Nothing

        Me.Cursor = Cursors.WaitCursor
        Me.txtBill.Text = String.Empty
        Me.lblMessages.Text = String.Empty

        If Not ValidaFormatoBolla(codiceBolla) Then
            lblMessages.Text = String.Format("IL CODICE BOLLA [{0}] NON E' DI FORMATO VALIDO", codiceBolla)
            SetCurrentOrder(Nothing)
            DisableAllControls(True)
        Else
            Dim anno As Integer
            Dim nr As Integer
            Try
                ' The first four characters are the year and the rest the number: "1234567" gives
                ' anno 1234 and nr 567. Conversion or query errors fall into the Catch.
                anno = Convert.ToInt16(codiceBolla.Substring(0, 4))
                nr = Convert.ToInt32(codiceBolla.Substring(4))

                conn = New SqlClient.SqlConnection(Settings.ConnectionString)
                conn.Open()

                Dim query As String = "SELECT * FROM GARROTIX_VISTABOLLELAVORAZIONE WHERE ANNOBOLLA=@ANNOBOLLA AND NUMEROBOLLA=@NUMEROBOLLA"

                cmd = New SqlClient.SqlCommand(query, conn)
                cmd.Parameters.Add("@ANNOBOLLA", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = anno
                cmd.Parameters.Add("@NUMEROBOLLA", SqlDbType.Int, 4, "NUMEROBOLLA").Value = nr

                reader = cmd.ExecuteReader()
                If reader.Read() Then
                    ' Kept for the reopening decision in OnOK; it changes only when a ticket is
                    ' found.
                    _statoOperazione = CType(reader("STATOOPERAZIONE"), Integer)
                    Dim bollaGenerica As New Bolla()
                    bollaGenerica.AnnoBolla = anno
                    bollaGenerica.NumeroBolla = nr
                    ' The order identifier joins TIPOCOM, ESERCIZIOCOM, NUMEROCOM, TIPOORDINE and
                    ' NUMEROORDINE with "/".
                    bollaGenerica.OrderID = CType(reader("TIPOCOM"), String) & "/" & _
                        CType(reader("ESERCIZIOCOM"), String) & "/" & _
                        CType(reader("NUMEROCOM"), String) & "/" & _
                        CType(reader("TIPOORDINE"), String) & "/" & _
                        CType(reader("NUMEROORDINE"), String)
                    bollaGenerica.CustomerCode = CType(reader("CODCLIENTE"), String)
                    bollaGenerica.CustomerDescription = CType(reader("DSCCLIENTE"), String)
                    bollaGenerica.ItemCode = CType(reader("CODART"), String)
                    bollaGenerica.ItemDescription = CType(reader("DESCRIZIONEART"), String)
                    bollaGenerica.UM = CType(reader("UMGESTIONE"), String)
                    bollaGenerica.Quantity = CType(reader("QTAGESTIONE"), Double)
                    Dim Operazione As String = CType(reader("OPERAZIONE"), String)
                    Dim DscOperazione As String = CType(reader("DSCOPERAZIONE"), String)
                    Dim RifCommCli As String = CType(reader("RIFCOMMCLI"), String)
                    Dim DescrCommCli As String = CType(reader("DESCOMMCLI"), String)

                    ' All needed columns are already in locals, so the reader can be closed before
                    ' the form is updated.
                    reader.Close()
                    ' Stores the ticket and recomputes OK; the DisableAllControls(False) call
                    ' below then enables OK regardless of that result.
                    Me.SetCurrentOrder(bollaGenerica)
                    Me.lblCommessa.Text = RifCommCli & " " & DescrCommCli
                    Me.lblOperazione.Text = Operazione & " " & DscOperazione
                    Me.lblOrdProd.Text = bollaGenerica.OrderID & vbCrLf & bollaGenerica.ItemCode & " " & bollaGenerica.ItemDescription & "    " & bollaGenerica.UM & " " & bollaGenerica.Quantity

                    DisableAllControls(False)
                Else
                    lblMessages.Text = String.Format("BOLLA [{0}] INESISTENTE", codiceBolla)
                    reader.Close()
                    SetCurrentOrder(Nothing)
                    DisableAllControls(True)
                End If
            Catch ex As Exception
                lblMessages.Text = "ERRORE: " & ex.Message
                SetCurrentOrder(Nothing)
                DisableAllControls(True)
            End Try
        End If

        ' This cleanup sits outside the Try, so it runs after both branches and after the Catch.
        ' The reader itself is closed inside the branches.
        If conn IsNot Nothing Then
            conn.Close()
            conn.Dispose()
            conn = Nothing
        End If
        If cmd IsNot Nothing Then
            cmd.Dispose()
            cmd = Nothing
        End If
        reader = Nothing

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Only the OK button is affected; Cancel stays usable either way.
    ''' </summary>
    Private Sub DisableAllControls(ByVal disable As Boolean)
        btnOK.Enabled = Not disable
    End Sub
    ''' <summary>
    ''' Selecting the whole text on focus lets a new scan replace the previous content.
    ''' </summary>
    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtBill.GotFocus
        CType(sender, TextBox).SelectAll()
    End Sub

    Private Sub txt_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtBill.LostFocus

    End Sub
    ''' <summary>
    ''' Only a Bolla shows its ticket and order in green. Any other BollaGenerica is stored but
    ''' leaves the label unchanged, while Nothing clears it. Every path ends by recomputing the OK
    ''' button.
    ''' </summary>
    Private Sub SetCurrentOrder(ByVal bg As BollaGenerica)
        If bg Is Nothing Then
            lblOrder.BackColor = SystemColors.Control
            lblOrder.Text = String.Empty
        Else
            If TypeOf bg Is Bolla Then
                Dim bolla As Bolla = CType(bg, Bolla)
                lblOrder.BackColor = Color.LightGreen
                lblOrder.Text = "[" & bolla.AnnoBolla.ToString & "." & bolla.NumeroBolla.ToString & "]  " & bolla.OrderID
            End If
        End If

        _bollaGenerica = bg

        UpdateOKButtonStatus()
    End Sub

    ''' <summary>
    ''' OK is enabled here only when both a ticket and a machine are set.
    ''' </summary>
    Private Sub UpdateOKButtonStatus()
        If _bollaGenerica Is Nothing OrElse _machine Is Nothing Then
            btnOK.Enabled = False
        Else
            btnOK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Lets the form be dragged by its title label: the mouse capture is released and Windows is
    ''' told that the button went down on the window caption.
    ''' </summary>
    Private Sub lblTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitleBar.MouseDown
        ReleaseCapture()
        SendMessage(Me.Handle, &HA1, &H2, 0)
    End Sub

#End Region

End Class
