' Records the end of work on one production ticket, given by year and number, for the current
' operator. The constructor stores the ticket. FormShow stamps the time, fills the labels from the
' ticket view and leaves OK disabled. Pressing Return runs ValidateData, which checks the typed
' reason against the reason table and against the reasons allowed for the ticket's operation, and
' enables OK only when both pass. OnOK then writes the feedback rows and hands control back to the
' main form with a summary; OnCancel goes back without writing. The steps share state through the
' fields: _operazione comes from loading, the reason fields from validation and _dateTime from
' showing.
Imports System.Data.SqlClient

Friend Class frmEndJob
    Inherits WorkerForm

    ''' <summary>
    ''' Built by SetBollaCorrente. OnOK reads its year and number for the detail row and for the
    ''' closing message, so it must exist before OK runs.
    ''' </summary>
    Private _bollaGenerica As BollaGenerica
    Private _operators As Integer
    ''' <summary>
    ''' Set once in FormShow and reused as the detection and modification time of every row OnOK
    ''' writes. The recorded end time is therefore when the form was shown, not when OK was pressed.
    ''' </summary>
    Private _dateTime As DateTime

    Private _annoBolla As Integer
    Private _numeroBolla As Integer

    ''' <summary>
    ''' The reason code, movement reason and notes flag come from the last reason row ValidateData
    ''' found. A later failed lookup leaves them unchanged but disables OK.
    ''' </summary>
    Private _causaleOper As Integer
    Private _causaleMov As Integer = 0
    Private _noteObbligatorie As Boolean = False
    ''' <summary>
    ''' Operation code of the ticket, filled by CaricaDatiBolla. ValidateData uses it to find the
    ''' allowed reasons, and it stays empty if the ticket row is not found.
    ''' </summary>
    Private _operazione As String = String.Empty

#Region " BASE FORM METHODS "
    Friend Overrides Sub FormShow(ByVal message As String)

        'controllo che ci sia un operatore corrente
        If (GenericCache.CurrentOperator Is Nothing) Then
            lblMessages.Text = "ERRORE - NESSUN OPERATORE CORRENTE"
            btnOK.Enabled = False
            ' Jumping to ShowExit still restores the cursor and shows the form, so the operator
            ' sees the error with OK disabled.
            GoTo ShowExit
        End If

        'pulisco l'area messaggi
        lblMessages.Text = String.Empty

        'leggo la data e l'ora e carico le label corrispondenti
        _dateTime = DateTime.Now

        Me.Cursor = Cursors.WaitCursor

        Try
            'visualizzo i dati sul form
            With Me
                lblOperatorBadge.Text = GenericCache.CurrentOperator.Badge
                lblOperatorDescription.Text = GenericCache.CurrentOperator.Description
                lblInitialDate.Text = _dateTime.ToString("d MMMM yyyy")
                lblInitialTime.Text = _dateTime.ToShortTimeString()

                'creo l'oggetto bollagenerica
                CaricaDatiBolla(_annoBolla, _numeroBolla)
                ' Called again after loading so that _bollaGenerica exists even when the view
                ' returned no row and CaricaDatiBolla skipped its own call.
                SetBollaCorrente(_annoBolla, _numeroBolla)
                txtBill.Text = _annoBolla & "." & _numeroBolla
                ' OK starts disabled; only a reason accepted by ValidateData enables it.
                btnOK.Enabled = False
            End With

        Catch ex As Exception
            ' Loading errors land here, such as a null column that CStr cannot convert, and OK
            ' stays disabled.
            lblMessages.Text = "ERRORE: " & ex.Message
            btnOK.Enabled = False
        End Try

ShowExit:
        Me.Cursor = Cursors.Default
        Me.Visible = True
    End Sub

    Friend Overrides Sub FormHide()
        Me.Visible = False
    End Sub

#End Region

#Region " FORM EVENT HANDLERS "


    Private Sub frmEndJob_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        txtCausale.Focus()

    End Sub

    Private Sub frmEndJob_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The key is marked handled and suppressed by default so F10, F11 and Return do not reach
        ' the focused control. The Case Else restores both flags so every other key passes
        ' through.
        e.Handled = True
        e.SuppressKeyPress = True
        Select Case e.KeyCode
            Case Keys.F10
                ' Keys bypass the buttons, so the Enabled check is repeated here to keep the same
                ' rule as the mouse.
                If btnOK.Enabled Then Me.OnOK()
            Case Keys.F11
                If btnCancel.Enabled Then Me.OnCancel()
            Case Keys.Return
                ' Return only validates the reason; it never saves.
                Me.ValidateData()
            Case Else
                e.Handled = False
                e.SuppressKeyPress = False
        End Select

    End Sub
#End Region

#Region " BUTTON EVENT HANDLERS "
    Private Sub OnCancel()
        Me.FormHide()
        WorkerFormsCache.GetForm(Of MainForm)().FormShow("REGISTRAZIONE FINE LAVORAZIONE ANNULLATA")
    End Sub
    ''' <summary>
    ''' The save order is: the shared checks, then the notes when the reason needs them, then three
    ''' inserts linked by one progressive id, in one transaction, so an error in a later one
    ''' leaves no rows.
    ''' </summary>
    Private Sub OnOK()

        Dim cn As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim tx As SqlTransaction = Nothing
        Dim annoBolla As Integer = 0
        Dim numeroBolla As Integer = 0


        'Inizio controllo sui dati rilevati
        Dim testoControllo As String = Globali.ValidaFineLavoro(annoBolla, numeroBolla)

        ' Any non-empty text from the shared check is shown as it is and stops the save before a
        ' connection is opened.
        If testoControllo <> "" Then
            Me.lblMessages.Text = testoControllo
            Exit Sub
        End If

        Try
            'mostro l'inserimento note
            If _noteObbligatorie Then
                Dim noteLav As New frmNoteLav
                noteLav.ShowDialog()
                ' Leaving the notes dialog with no text cancels the save. The Finally block still
                ' runs and clears the notes, and no connection has been opened yet.
                If Globali.NoteLavorazione = "" Then
                    Exit Sub
                End If
            End If

            'apro la connessione
            cn = New SqlConnection(Settings.ConnectionString)
            cn.Open()

            'definisco il comando di INSERT
            Dim progressivo As Integer
            ' This call runs before BeginTransaction, so it is not enlisted in tx.
            progressivo = Helpers.NewProgID(cn, "TDA_FEEDBACK")
            tx = cn.BeginTransaction()
            cmd = New SqlCommand( _
                "INSERT INTO TDA_FEEDBACK " & _
                "(PROGRESSIVO,TIPO,CAUSALE,STATO,CAUSALEOPER,CAUSALEMOV,NOTELAV,UTENTEMODIFICA,DATAMODIFICA) " & _
                "VALUES(@Progressivo,@Tipo,@Causale,@Stato,@CausaleOper,@CausaleMov,@NoteLav,@UtenteModifica,@DataModifica)", cn, tx)

            'parametri x tabella TDA_FEEDBACK
            cmd.Parameters.Add("Progressivo", SqlDbType.Decimal, 10, "PROGRESSIVO").Value = progressivo
            ' The type and reason come from the parameters group; -1 is the default passed to the
            ' lookup.
            cmd.Parameters.Add("Tipo", SqlDbType.Decimal, 5, "TIPO").Value = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "FLAV_TIPO", -1)
            cmd.Parameters.Add("Causale", SqlDbType.Decimal, 5, "CAUSALE").Value = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "FLAV_CAU", -1)
            cmd.Parameters.Add("CausaleOper", SqlDbType.Decimal, 5, "CAUSALEOPER").Value = _causaleOper
            cmd.Parameters.Add("CausaleMov", SqlDbType.SmallInt, 4, "CAUSALEMOV").Value = _causaleMov
            cmd.Parameters.Add("Stato", SqlDbType.VarChar, 256, "STATO").Value = 1
            cmd.Parameters.Add("NoteLav", SqlDbType.VarChar, 256, "NOTELAV").Value = Globali.NoteLavorazione
            cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UTENTEMDOFICA").Value = "RilevazioneDatiFabbrica"
            cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DATAMODIFICA").Value = _dateTime

            cmd.ExecuteNonQuery()


            'definisco il comando x l'INSERT della tabella TDA_DETTFEEDBACK_CONSUNTIVO
            cmd = New SqlCommand( _
                "INSERT INTO TDA_DETTFEEDBACK_CONSUNTIVO " & _
                "(RIFPROGRESSIVO,DIPENDENTE,ANNOBOLLA,NUMEROBOLLA,GIUSTIFICATIVO,UTENTEMODIFICA,DATAMODIFICA) " & _
                "VALUES(@RifProgressivo,@Dipendente,@AnnoBolla,@NumeroBolla,@Giustificativo,@UtenteModifica,@DataModifica)", cn, tx)
            'parametri x tabella TDA_DETTFEEDBACK_CONSUNTIVO
            cmd.Parameters.Add("RifProgressivo", SqlDbType.Decimal, 10, "RIFPROGRESSIVO").Value = progressivo
            cmd.Parameters.Add("Dipendente", SqlDbType.VarChar, 5, "DIPENDENTE").Value = GenericCache.CurrentOperator.Code
            ' The year and number come from _bollaGenerica, which FormShow built from the
            ' constructor arguments.
            cmd.Parameters.Add("AnnoBolla", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = _bollaGenerica.AnnoBolla
            cmd.Parameters.Add("NumeroBolla", SqlDbType.Int, 4, "NUMEROBOLLA").Value = _bollaGenerica.NumeroBolla
            cmd.Parameters.Add("Giustificativo", SqlDbType.Decimal, 5, "GIUSTIFICATIVO").Value = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "FLAV_GIU", -1)
            cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UTENTEMODIFICA").Value = "RilevazioneDatiFabbrica"
            cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DATAMODIFICA").Value = _dateTime

            cmd.ExecuteNonQuery()

            'definisco il comando x l'INSERT della tabella TDA_DETTFEEDBACK_TEMPI
            cmd = New SqlCommand( _
                "INSERT INTO TDA_DETTFEEDBACK_TEMPI " & _
                "(RIFPROGRESSIVO,IDRIGA,DATARILEVAMENTO,ORARILEVAMENTO,STATO,UTENTEMODIFICA,DATAMODIFICA) " & _
                "VALUES(@RifProgressivo,@IdRiga,@DataRilevamento,@OraRilevamento,@Stato,@UtenteModifica,@DataModifica)", cn, tx)

            'paramteri x tabella TDA_DETTFEEDBACK_TEMPI
            cmd.Parameters.Add("RifProgressivo", SqlDbType.Decimal, 10, "RIFPROGRESSIVO").Value = progressivo
            ' There is a single time row with id 1, and its date and time both come from
            ' _dateTime.
            cmd.Parameters.Add("IdRiga", SqlDbType.Int, 4, "IDRIGA").Value = 1
            cmd.Parameters.Add("DataRilevamento", SqlDbType.DateTime, 8, "DATARILEVAMENTO").Value = _dateTime
            cmd.Parameters.Add("OraRilevamento", SqlDbType.DateTime, 8, "ORARILEVAMENTO").Value = _dateTime
            cmd.Parameters.Add("Stato", SqlDbType.SmallInt, 2, "STATO").Value = 0
            cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UtenteModifica").Value = "RilevazioneDatiFabbrica"
            cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DataModifica").Value = _dateTime

            cmd.ExecuteNonQuery()
            tx.Commit()

        Catch ex As Exception
            ' On failure nothing of the feedback stays, the form stays open with the error, and
            ' the main form is not shown.
            If tx IsNot Nothing Then tx.Rollback()
            lblMessages.Text = "ERRORE NEL SALVATAGGIO: " & ex.Message
            Exit Sub

        Finally

            ' This runs on success, on failure and on the notes cancel. Only the last command
            ' object is disposed here, because cmd is reassigned for each insert.
            If Not cn Is Nothing Then
                cn.Dispose()
                cn = Nothing
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
            ' Clearing the shared notes stops them from carrying over to the next save.
            Globali.NoteLavorazione = ""

        End Try

        ' Reached only after a commit, since the catch block and the notes cancel both exit
        ' earlier.
        Me.FormHide()
        WorkerFormsCache.GetForm(Of MainForm)().FormShow(String.Format("REGISTRATA FINE ATTIVITA' PER BOLLA [{0}] " & _
            "ALLE ORE {1} DEL {2} DALL'OPERATORE '{3}'", _
                        _bollaGenerica.AnnoBolla & "." & _bollaGenerica.NumeroBolla, _
                        _dateTime.ToShortTimeString(), _
                        _dateTime.ToShortDateString(), _
                        GenericCache.CurrentOperator.Description))

    End Sub
    Private Sub btnOK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseDown
        ' Acting on MouseDown runs the save as soon as the button is pressed, without waiting for
        ' the release.
        Me.OnOK()
    End Sub

    Private Sub btnCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCancel.MouseDown
        Me.OnCancel()
    End Sub

#End Region

#Region " DRAG HANDLER "
    Private Sub lblTitleBar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitleBar.MouseDown
        ' The mouse capture is released first, so the message sent to the form's own handle can
        ' take over the press on the title label.
        Helpers.ReleaseCapture()
        Helpers.SendMessage(Me.Handle, &HA1, 2, 0)
    End Sub

#End Region


    'Carica un oggetto bolla dati
    Private Sub CaricaDatiBolla(ByVal annoBolla As Integer, ByVal numeroBolla As Integer)

        Dim cn As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim dr As SqlDataReader

        ' Only the first row read is used for a given year and number.
        Const SQL As String = "SELECT * FROM GARROTIX_VISTABOLLELAVORAZIONE " & _
                              "WHERE ANNOBOLLA=@ANNOBOLLA AND NUMEROBOLLA=@NUMEROBOLLA"


        Dim codArt As String
        Dim descrizioneArt As String
        Dim ord As String, operaz As String, dscOperaz As String, commessa As String, desCommessa As String, um As String
        Dim qtaRichiesta As Decimal

        cn = New SqlConnection(Settings.ConnectionString)
        cn.Open()
        cmd = New SqlCommand(SQL, cn)

        cmd.Parameters.Add("@ANNOBOLLA", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = annoBolla
        cmd.Parameters.Add("@NUMEROBOLLA", SqlDbType.Int, 4, "NUMEROBOLLA").Value = numeroBolla

        dr = cmd.ExecuteReader()
        ' With no row, the labels and _operazione keep their previous values.
        If dr.Read() Then

            ' Five order columns are joined with slashes; for example X, 1, 2, Y, 3 give
            ' X/1/2/Y/3. A null in any of them makes CStr throw.
            ord = CStr(dr("TIPOCOM")) & "/" & CStr(dr("ESERCIZIOCOM")) & "/" & CStr(dr("NUMEROCOM")) & "/" & CStr(dr("TIPOORDINE")) & "/" & CStr(dr("NUMEROORDINE"))
            codArt = dr("CODART")
            descrizioneArt = dr("DESCRIZIONEART")
            um = dr("UMGESTIONE")
            ' The quantity is converted through Double into the Decimal local.
            qtaRichiesta = CDbl(dr("QTAGESTIONE"))
            _operazione = dr("OPERAZIONE")
            dscOperaz = dr("DSCOPERAZIONE")
            commessa = dr("RIFCOMMCLI")
            desCommessa = dr("DESCOMMCLI")

            lblCommessa.Text = commessa & " " & desCommessa
            lblOperazione.Text = _operazione & " " & dscOperaz
            lblOrdProd.Text = ord & vbCrLf & codArt & " " & descrizioneArt & "    " & um & " " & qtaRichiesta

            SetBollaCorrente(annoBolla, numeroBolla)

            dr.Close()
        End If
        If Not cn Is Nothing Then
            cn.Close()
            cn.Dispose()
            cn = Nothing
        End If
        If Not cmd Is Nothing Then
            cmd.Dispose()
            cmd = Nothing
        End If
        dr = Nothing
    End Sub

    Private Sub SetBollaCorrente(ByVal annoBolla As Integer, ByVal numeroBolla As Integer)
        'passo l'oggetto bolla alla classe BollaGenerica
        _bollaGenerica = New BollaGenerica
        _bollaGenerica.AnnoBolla = annoBolla
        _bollaGenerica.NumeroBolla = numeroBolla
    End Sub

    Private Function ValidaCausale(ByVal causale As String, ByVal elencoVal As String) As Boolean
        Dim val() As String

        Dim validato As Boolean = False
        ' An empty allowed list accepts every reason.
        If elencoVal = "" Then
            validato = True
        Else
            ' Each entry is compared as exact text. With the list 10,12,15 the reason 12 matches
            ' at the second entry and the loop stops, but an entry written as " 12" with a space
            ' does not match.
            val = Split(elencoVal, ",")
            For i As Integer = 0 To val.Length - 1
                validato = (causale = val(i))
                If (validato) Then
                    Exit For
                End If
            Next
        End If

        Return validato

    End Function

    Private Sub ValidateData()
        Dim cn As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim dr As SqlDataReader

        'definisco i comandi per la validazione causale
        cn = New SqlConnection(Settings.ConnectionString)
        cn.Open()

        'Faccio il controllo sulla causale
        If Not Short.TryParse(Me.txtCausale.Text, Nothing) Then
            Me.lblMessages.Text = "CAUSALE NON VALIDA"
            Me.btnOK.Enabled = False
            Me.txtCausale.SelectAll()
            cn.Close()
            Exit Sub
        Else
            Dim causaleTrovata As Boolean = True
            Dim sqlCaus As String = "SELECT * FROM GARROTIX_TABCAUSALILAV WHERE Codice=@Codice"
            cmd = New SqlCommand(sqlCaus, cn)
            cmd.Parameters.Add("@Codice", SqlDbType.SmallInt, 4, "Codice").Value = Me.txtCausale.Text
            dr = cmd.ExecuteReader()

            If dr.Read Then
                lblDesCausale.Text = dr("Descrizione")
                lblMessages.Text = ""
                _causaleOper = CInt(dr("CODICE"))
                _causaleMov = CInt(dr("CAUSALE_MOV"))
                ' A non-zero flag makes OnOK require the notes dialog before saving.
                _noteObbligatorie = (CInt(dr("FLGNOTEOBBL")) <> 0)
            Else
                Me.lblMessages.Text = "CAUSALE NON VALIDA"
                Me.btnOK.Enabled = False
                Me.lblDesCausale.Text = ""
                Me.txtCausale.SelectAll()
                causaleTrovata = False
            End If
            dr.Close()
            If causaleTrovata Then
                'Faccio il controllo delle causali ammesse per la fase
                Dim elencoVal As String
                ' Row 1 of the operation's settings holds the comma-separated list of allowed
                ' reason codes.
                Dim sqlCausOper As String = "SELECT Valore FROM ANACAROPERAZIONI WHERE Operazione=@Operazione AND NrRiga=@NrRiga"
                cmd = New SqlCommand(sqlCausOper, cn)
                cmd.Parameters.Add("@Operazione", SqlDbType.VarChar, 5, "Operazione").Value = _operazione
                cmd.Parameters.Add("@NrRiga", SqlDbType.SmallInt, 4, "NrRiga").Value = 1
                dr = cmd.ExecuteReader()

                If dr.Read() Then
                    If IsDBNull(dr("Valore")) Then
                        elencoVal = ""
                    Else
                        elencoVal = dr("Valore")
                    End If
                    ' The integer reason is passed where a string is expected, so it is compared
                    ' in its plain decimal text form.
                    If ValidaCausale(_causaleOper, elencoVal) Then
                        ' Clearing the box after acceptance leaves the description label as the
                        ' only sign of the chosen reason.
                        Me.txtCausale.Text = ""
                        Me.btnOK.Enabled = True
                    Else
                        Me.lblMessages.Text = "CAUSALE NON AMMESSA PER L'OPERAZIONE"
                        Me.btnOK.Enabled = False
                        Me.txtCausale.SelectAll()
                    End If
                Else
                    ' An operation with no settings row puts no limit on the reason, so OK is
                    ' enabled.
                    Me.txtCausale.Text = ""
                    Me.btnOK.Enabled = True
                End If
            End If

            ' This cleanup runs only in the branch where the text parsed; the parse-failure branch
            ' closes the connection itself.
            cn.Close()
            cn = Nothing
            dr.Close()
            dr = Nothing
        End If

    End Sub


    'Costruttore del form
    Public Sub New(ByVal annoBolla As Integer, ByVal numeroBolla As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _annoBolla = annoBolla
        ' The ticket is only stored here; FormShow loads its data from the database each time the
        ' form is shown.
        _numeroBolla = numeroBolla

    End Sub

End Class
