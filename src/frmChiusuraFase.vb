' Lets the current operator close a work phase for a scanned ticket. FormShow stamps the time and
' shows the operator. Each Enter from the barcode reader runs ValidateData, which splits the code
' into year and number, checks it with Globali.ValidaChiusuraFase, loads its details and enables
' OK. OnOK checks the stored ticket again, then writes one feedback header and two detail rows in
' one transaction, all keyed by the same new progressive number and stamped with the time taken in
' FormShow. Both OK and cancel hide this form and show the main form with a result message.
Imports System.Data.SqlClient

Imports System.Environment

Partial Friend Class frmChiusuraFase
    Inherits WorkerForm

#Region " Data members "

    Private _operators As Integer

    ''' <summary>
    ''' Taken once in FormShow. The date and time labels, all three inserted rows and the final
    ''' message use this same value, so the time that passes between showing the form and pressing
    ''' OK is not recorded anywhere.
    ''' </summary>
    Private _dateTime As DateTime

    ''' <summary>
    ''' Set by ValidateData only after the ticket passes ValidaChiusuraFase. OnOK validates these
    ''' again and writes them.
    ''' </summary>
    Private _annoBolla As Integer
    Private _numeroBolla As Integer

#End Region

    ''' <summary>
    ''' Without a current operator the form is still shown, but with an error and OK disabled, so
    ''' nothing can be saved. The message argument is not used here.
    ''' </summary>
    Friend Overrides Sub FormShow(ByVal message As String)

        If GenericCache.CurrentOperator Is Nothing Then
            Me.lblMessages.Text = "ERRORE - NESSUN OPERATORE CORRENTE"
            Me.btnOK.Enabled = False
        Else
            Me.lblMessages.Text = String.Empty

            Me._dateTime = DateTime.Now

            Me.Cursor = Cursors.WaitCursor

            Try

                Me.lblOperatorBadge.Text = GenericCache.CurrentOperator.Badge
                Me.lblOperatorDescription.Text = GenericCache.CurrentOperator.Description

                Me.lblInitialDate.Text = Me._dateTime.ToString("d MMMM yyyy")
                Me.lblInitialTime.Text = Me._dateTime.ToShortTimeString()

                ' OK stays disabled until ValidateData accepts a ticket; only that method enables
                ' it.
                Me.btnOK.Enabled = False

            Catch ex As Exception

                Me.lblMessages.Text = "ERRORE: " & ex.Message

                Me.btnOK.Enabled = False

            End Try

        End If

        ' Reached in both branches, so the cursor is always reset, including when no operator
        ' exists and it was never changed.
        Me.Cursor = Cursors.Default

        Me.Visible = True

    End Sub

    Friend Overrides Sub FormHide()

        Me.Visible = False

    End Sub

    ''' <summary>
    ''' Focus goes back to the ticket box on each activation so that scanner input lands there.
    ''' </summary>
    Private Sub frmChiusuraFase_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated

        Me.txtBill.Focus()

    End Sub

    Private Sub frmChiusuraFase_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        ' Every key is claimed by default and only Case Else gives it back, so F10, F11 and Enter
        ' do not also reach the focused control; for example, Enter is not typed into txtBill.
        e.Handled = True
        e.SuppressKeyPress = True

        Select Case e.KeyCode

            Case Keys.F10

                ' F10 and F11 respect the buttons' enabled state, so the keyboard cannot save
                ' before a ticket has been accepted.
                If Me.btnOK.Enabled Then
                    Me.OnOK()
                End If

            Case Keys.F11

                If Me.btnCancel.Enabled Then
                    Me.OnCancel()
                End If

            Case Keys.Enter

                '
                ' Handle the barcode reader as an <Enter>
                '
                Me.ValidateData()

            Case Else

                e.Handled = False
                e.SuppressKeyPress = False

        End Select

    End Sub

    ''' <summary>
    ''' Writes nothing to the database; it only swaps back to the main form with a cancellation
    ''' message.
    ''' </summary>
    Private Sub OnCancel()

        Me.FormHide()

        Dim frmMain As MainForm = WorkerFormsCache.GetForm(Of MainForm)()
        frmMain.FormShow("REGISTRAZIONE CHIUSURA FASE ANNULLATA")

    End Sub

    Private Sub OnOK()
        ' The stored ticket is checked again just before writing. A non-empty result is shown, the
        ' displayed ticket is cleared, focus returns to the box and nothing is written.
        Dim iRes As String = Globali.ValidaChiusuraFase(_annoBolla, _numeroBolla)
        If iRes <> "" Then
            lblMessages.Text = iRes
            lblBolla.Text = ""
            txtBill.Focus()
            Exit Sub
        End If




        Dim cn As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim tx As SqlTransaction = Nothing

        Try

            '
            ' Write the feedback's record in the opened connection
            '
            cn = New SqlConnection(Settings.ConnectionString)
            cn.Open()
            ' The number is obtained on the open connection before the transaction begins, outside
            ' tx. It links the header to both detail rows through RIFPROGRESSIVO.
            Dim iProgressivo As Integer = Helpers.NewProgID(cn, "TDA_FEEDBACK")
            ' The three inserts are written together or not at all.
            tx = cn.BeginTransaction()
            cmd = New SqlCommand("INSERT INTO " & _
                                        "TDA_FEEDBACK " & _
                                    "(" & _
                                        "PROGRESSIVO," & _
                                        "TIPO," & _
                                        "CAUSALE," & _
                                        "CAUSALEOPER," & _
                                        "STATO," & _
                                        "UTENTEMODIFICA," & _
                                        "DATAMODIFICA" & _
                                    ") " & _
                                    "VALUES" & _
                                    "(" & _
                                        "@Progressivo," & _
                                        "@Tipo," & _
                                        "@Causale," & _
                                        "@CausaleOper," & _
                                        "@Stato," & _
                                        "@UtenteModifica," & _
                                        "@DataModifica" & _
                                    ")", _
                                    cn, tx)
            ' TIPO and CAUSALE come from the parameter group under the keys ILAV_TIPO and
            ' CHIUSURA_CAU; CAUSALEOPER is fixed at 0 and STATO at 1.
            cmd.Parameters.Add("Progressivo", SqlDbType.Decimal, 10, "PROGRESSIVO").Value = iProgressivo
            cmd.Parameters.Add("Tipo", SqlDbType.Decimal, 5, "TIPO").Value = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "ILAV_TIPO", -1)
            cmd.Parameters.Add("Causale", SqlDbType.Decimal, 5, "CAUSALE").Value = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "CHIUSURA_CAU", -1)
            cmd.Parameters.Add("CausaleOper", SqlDbType.Decimal, 5, "CAUSALEOPER").Value = 0
            cmd.Parameters.Add("Stato", SqlDbType.SmallInt, 2, "STATO").Value = 1
            cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UTENTEMDOFICA").Value = "RilevazioneDatiFabbrica"
            cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DATAMODIFICA").Value = Me._dateTime
            cmd.ExecuteNonQuery()
            ' The consumption detail records the operator's code and the ticket, and sets the
            ' phase's new state to 3.
            cmd = New SqlCommand("INSERT INTO " & _
                                        "TDA_DETTFEEDBACK_CONSUNTIVO " & _
                                    "(" & _
                                        "RIFPROGRESSIVO," & _
                                        "DIPENDENTE," & _
                                        "ANNOBOLLA," & _
                                        "NUMEROBOLLA," & _
                                        "GIUSTIFICATIVO," & _
                                        "NUOVOSTATOFASE," & _
                                        "UTENTEMODIFICA," & _
                                        "DATAMODIFICA" & _
                                    ") " & _
                                    "VALUES " & _
                                    "(" & _
                                        "@RifProgressivo," & _
                                        "@Dipendente," & _
                                        "@AnnoBolla," & _
                                        "@NumeroBolla," & _
                                        "@Giustificativo," & _
                                        "@NuovoStatoFase," & _
                                        "@UtenteModifica," & _
                                        "@DataModifica" & _
                                    ")", _
                                    cn, tx)
            cmd.Parameters.Add("RifProgressivo", SqlDbType.Decimal, 10, "RIFPROGRESSIVO").Value = iProgressivo
            cmd.Parameters.Add("Dipendente", SqlDbType.VarChar, 5, "DIPENDENTE").Value = GenericCache.CurrentOperator.Code
            ' The ticket that ValidaChiusuraFase has just accepted.
            cmd.Parameters.Add("AnnoBolla", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = _annoBolla
            cmd.Parameters.Add("NumeroBolla", SqlDbType.Int, 4, "NUMEROBOLLA").Value = _numeroBolla
            ' The justification code is read from the parameter group under the key ILAV_GIU.
            cmd.Parameters.Add("Giustificativo", SqlDbType.Decimal, 5, "GIUSTIFICATIVO").Value = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "ILAV_GIU", -1)
            cmd.Parameters.Add("NuovoStatoFase", SqlDbType.SmallInt, 2, "NUOVOSTATOFASE").Value = 3
            cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UTENTEMODIFICA").Value = "RilevazioneDatiFabbrica"
            cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DATAMODIFICA").Value = Me._dateTime
            cmd.ExecuteNonQuery()
            ' A single time row is written: IdRiga is 1, both the detection date and the detection
            ' time take the full _dateTime, and STATO and NUOVOSTATOFASE are both 3.
            cmd = New SqlCommand("INSERT INTO " & _
                                        "TDA_DETTFEEDBACK_TEMPI " & _
                                    "(" & _
                                        "RIFPROGRESSIVO," & _
                                        "IDRIGA," & _
                                        "DATARILEVAMENTO," & _
                                        "ORARILEVAMENTO," & _
                                        "STATO," & _
                                        "NUOVOSTATOFASE," & _
                                        "UTENTEMODIFICA," & _
                                        "DATAMODIFICA" & _
                                    ") " & _
                                    "VALUES " & _
                                    "(" & _
                                        "@RifProgressivo," & _
                                        "@IdRiga," & _
                                        "@DataRilevamento," & _
                                        "@OraRilevamento," & _
                                        "@Stato," & _
                                        "@NuovoStatoFase," & _
                                        "@UtenteModifica," & _
                                        "@DataModifica" & _
                                    ")", _
                                    cn, tx)
            cmd.Parameters.Add("RifProgressivo", SqlDbType.Decimal, 10, "RIFPROGRESSIVO").Value = iProgressivo
            cmd.Parameters.Add("IdRiga", SqlDbType.Int, 4, "IDRIGA").Value = 1
            cmd.Parameters.Add("DataRilevamento", SqlDbType.DateTime, 8, "DATARILEVAMENTO").Value = Me._dateTime
            cmd.Parameters.Add("OraRilevamento", SqlDbType.DateTime, 8, "ORARILEVAMENTO").Value = Me._dateTime
            cmd.Parameters.Add("Stato", SqlDbType.SmallInt, 2, "STATO").Value = 3
            cmd.Parameters.Add("NuovoStatoFase", SqlDbType.SmallInt, 2, "NUOVOSTATOFASE").Value = 3
            cmd.Parameters.Add("UtenteModifica", SqlDbType.VarChar, 25, "UtenteModifica").Value = "RilevazioneDatiFabbrica"
            cmd.Parameters.Add("DataModifica", SqlDbType.DateTime, 8, "DataModifica").Value = Me._dateTime
            cmd.ExecuteNonQuery()
            ' Only after this commit does execution leave the Try normally and go on to hide the
            ' form.
            tx.Commit()

        Catch ex As Exception

            ' Nothing of the feedback stays. The form stays open with the error. Finally still
            ' runs before Exit Sub.
            If tx IsNot Nothing Then tx.Rollback()
            Me.lblMessages.Text = "ERRORE NEL SALVATAGGIO: " & ex.Message()

            Exit Sub

        Finally

            ' Runs after both success and failure. Disposing the connection also closes it.
            If Not cn Is Nothing Then
                cn.Dispose()
                cn = Nothing
            End If

            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If

        End Try

        ' Reached only after a successful commit, because the Catch exits the method.
        Me.FormHide()

        Dim frmMain As MainForm = WorkerFormsCache.GetForm(Of MainForm)()

        ' For example, year 1234 and number 5678 appear as [1234.5678], followed by the short
        ' time, the short date and the operator's description.
        frmMain.FormShow(String.Format("REGISTRATA CHIUSURA FASE PER BOLLA [{0}] " & _
                                        "ALLE ORE {1} DEL {2} DALL'OPERATORE '{3}'", _
                                        Me._annoBolla & "." & Me._numeroBolla, _
                                        Me._dateTime.ToShortTimeString(), _
                                        Me._dateTime.ToShortDateString(), _
                                        GenericCache.CurrentOperator.Description))

    End Sub

    Private Sub btnOK_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnOK.MouseDown
        Me.OnOK()
    End Sub

    Private Sub btnCancel_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnCancel.MouseDown
        Me.OnCancel()
    End Sub

    ''' <summary>
    ''' Pressing on the title label releases mouse capture first, then passes the message to
    ''' Helpers.SendMessage with this form's own handle.
    ''' </summary>
    Private Sub lblTitleBar_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblTitleBar.MouseDown

        Helpers.ReleaseCapture()
        Helpers.SendMessage(Me.Handle, 161, 2, 0)

    End Sub

    ''' <summary>
    ''' Reads the ticket's row from the view and fills the job, operation and order labels. If no
    ''' row is found, the labels keep their previous values.
    ''' </summary>
    Private Sub CaricaDatiBolla(ByVal annoBolla As Integer, ByVal numeroBolla As Integer)
        Dim iClienteCommessa As String
        Dim iDescrizioneOperazione As String
        Dim iDescrizioneCommessa As String
        Dim iOperazione As String

        Dim iOrdine As String
        Dim iDescrizioneOrdine As String
        Dim iUMOrdine As String
        Dim cn As SqlConnection = Nothing
        Dim cm As SqlCommand = Nothing
        Dim iArticoloOrdine As String
        Dim iQtaOrdine As Decimal

        Dim rd As SqlDataReader = Nothing

        cn = New SqlConnection(Settings.ConnectionString)
        cn.Open()
        ' The view is filtered by both year and number through typed parameters whose sizes match
        ' those used in the inserts.
        cm = New SqlCommand("SELECT * FROM GARROTIX_VISTABOLLELAVORAZIONE WHERE ANNOBOLLA=@ANNOBOLLA AND NUMEROBOLLA=@NUMEROBOLLA", cn)
        cm.Parameters.Add("@ANNOBOLLA", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = annoBolla
        cm.Parameters.Add("@NUMEROBOLLA", SqlDbType.Int, 4, "NUMEROBOLLA").Value = numeroBolla
        rd = cm.ExecuteReader

        ' Only the first matching row is read. A null in any column read below makes CStr or CDbl
        ' throw, and that exception reaches ValidateData's Catch.
        If rd.Read Then
            ' Joins five columns with slashes, for example TIPOCOM A, ESERCIZIOCOM 1, NUMEROCOM 7,
            ' TIPOORDINE B and NUMEROORDINE 9 give "A/1/7/B/9".
            iOrdine = CStr(rd.Item("TIPOCOM")) & "/" & _
                       CStr(rd.Item("ESERCIZIOCOM")) & "/" & _
                       CStr(rd.Item("NUMEROCOM")) & "/" & _
                       CStr(rd.Item("TIPOORDINE")) & "/" & _
                       CStr(rd.Item("NUMEROORDINE"))

            iArticoloOrdine = CStr(rd.Item("CODART"))                                'Articolo
            iDescrizioneOrdine = CStr(rd.Item("DESCRIZIONEART"))                  'Descrizione Ordine
            iUMOrdine = CStr(rd.Item("UMGESTIONE"))
            ' The quantity passes through Double before Decimal, so the value shown is the Double
            ' conversion of the column.
            iQtaOrdine = CDec(CDbl(rd.Item("QTAGESTIONE")))
            iOperazione = CStr(rd.Item("OPERAZIONE"))
            iDescrizioneOperazione = CStr(rd.Item("DSCOPERAZIONE"))
            iClienteCommessa = CStr(rd.Item("RIFCOMMCLI"))
            iDescrizioneCommessa = CStr(rd.Item("DESCOMMCLI"))

            lblCommessa.Text = iClienteCommessa & " " & iDescrizioneCommessa
            lblOperazione.Text = iOperazione & " " & iDescrizioneOperazione

            ' Two lines are shown: the order path, then article code, description, unit of measure
            ' and quantity.
            lblOrdProd.Text = iOrdine & vbCrLf & iArticoloOrdine & " " & iDescrizioneOrdine & "    " & iUMOrdine & " " & iQtaOrdine

            rd.Close()

        End If


        If Not cn Is Nothing Then
            cn.Close()
            cn.Dispose()
            cn = Nothing
        End If

        If Not cm Is Nothing Then
            cm.Dispose()
            cm = Nothing
        End If

        rd = Nothing
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Runs on each Enter. It accepts a ticket only when both the format check and
    ''' ValidaChiusuraFase pass, and it leaves OK enabled only in that case.
    ''' </summary>
    Private Sub ValidateData()
        Me.Cursor = Cursors.WaitCursor

        Dim annoBolla As Integer
        Dim IdBolla As String = txtBill.Text
        Dim numeroBolla As Integer

        ' The box and the messages are cleared before the check so the next scan starts empty. The
        ' text that was read stays in IdBolla for the error message.
        txtBill.Text = String.Empty
        lblBolla.Text = String.Empty
        lblMessages.Text = String.Empty

        If Not Globali.ValidaFormatoBolla(IdBolla) Then
            lblMessages.Text = String.Format("IL CODICE BOLLA [{0}] NON E' DI FORMATO VALIDO", IdBolla)
            btnOK.Enabled = False
        Else

            Try
                ' The first four characters are the year and the rest is the number; for example,
                ' "12345678" gives year 1234 and number 5678. Text that is not numeric throws and
                ' lands in the Catch below.
                annoBolla = Convert.ToInt16(IdBolla.Substring(0, 4))

                numeroBolla = Convert.ToInt32(IdBolla.Substring(4))

                Dim Res As String = Globali.ValidaChiusuraFase(annoBolla, numeroBolla)
                If Res = "" Then
                    ' The fields are set before the details load. If CaricaDatiBolla throws, they
                    ' keep this ticket, but the Catch disables OK.
                    _annoBolla = annoBolla
                    _numeroBolla = numeroBolla
                    CaricaDatiBolla(annoBolla, numeroBolla)
                    lblBolla.Text = annoBolla & "." & numeroBolla

                    btnOK.Enabled = True
                Else
                    lblMessages.Text = Res
                    btnOK.Enabled = False
                End If

            Catch ex As Exception

                lblMessages.Text = "ERRORE: " & ex.Message

                btnOK.Enabled = False

            End Try

        End If

        ' The Catch does not rethrow, so the cursor is reset on every path.
        Me.Cursor = Cursors.Default

    End Sub

End Class
