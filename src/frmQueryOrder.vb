Imports System.Data.SqlClient

Friend Class frmQueryOrder
    Inherits WorkerForm

    ''' <summary>
    ''' Bolla corrente
    ''' </summary>
    ''' <remarks></remarks>
    Private _bollaCorrente As Bolla = Nothing

    ''' <summary>
    ''' Nasconde il form
    ''' </summary>
    ''' <remarks></remarks>
    Friend Overrides Sub FormHide()

        ' The form is only hidden, so its controls keep their values until FormShow resets them.
        Me.Visible = False

    End Sub

    ''' <summary>
    ''' Visualizza il form
    ''' </summary>
    ''' <remarks></remarks>
    Friend Overrides Sub FormShow(ByVal message As String)

        Me.Cursor = Cursors.WaitCursor

        ' inizializza lo stato del form
        dgv.Rows.Clear()
        lblMessages.Text = String.Empty
        For c As Integer = 0 To dgv.Columns.Count - 1
            dgv.Columns(c).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' inizializza i controlli
        SetCurrentOrder(Nothing, True)

        txtBill.Select()
        Me.Cursor = Cursors.Default

        ' visualizza il form
        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Gestisce gli eventi relativi alla pressione dei tasti funzione
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmQueryOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' inizializza il gestore
        e.Handled = True
        ' KeyPreview is set on the form, so this runs before the focused control. Suppressing the
        ' key stops Enter and F11 from reaching the text box.
        e.SuppressKeyPress = True

        Select Case e.KeyCode

            ' F11=Annulla / Invio operazione
            Case Keys.F11
                If btnCancel.Enabled Then
                    OnCancel()
                End If

            Case Keys.Enter
                ' What Enter does depends on the focused control, see ValidateData.
                ValidateData()

            ' Other keys pass through so the slip code can still be typed.
            Case Else
                e.Handled = False
                e.SuppressKeyPress = False

        End Select

    End Sub

    ''' <summary>
    ''' Operazione eseguita alla pressione di ANNULLA
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnCancel()

        ' nasconde il form
        FormHide()

        ' mostra il form principale
        WorkerFormsCache.GetForm(Of MainForm).FormShow(String.Empty)

    End Sub

    ''' <summary>
    ''' Mouse premuto su btnCancel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCancel.MouseDown

        ' annulla
        OnCancel()

    End Sub

    ''' <summary>
    ''' Mouse premuto sulla barra del titolo
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitleBar.MouseDown

        Helpers.ReleaseCapture()
        Helpers.SendMessage(Me.Handle, &HA1, 2, 0)

    End Sub

    ''' <summary>
    ''' Esegue la procedura di validazione e invoca l'handler appropriato
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateData()

        ' controlli speciali
        If Me.ActiveControl Is txtBill Then

            ' verifica i dati della bolla
            OnValidateBill(txtBill.Text)

        ElseIf Me.ActiveControl Is dgv Then

            ' seleziona la bolla
            txtBill.Select()

        End If

    End Sub

    ''' <summary>
    ''' Esegue la validazione dei dati relativi alla bolla
    ''' </summary>
    ''' <param name="billCode"></param>
    ''' <remarks></remarks>
    Private Sub OnValidateBill(ByVal billCode As String)

        Dim cn As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim annoBolla As Integer, numBolla As Integer
        Dim rd As SqlDataReader = Nothing

        ' verifica la validità della bolla
        If billCode.Trim() = String.Empty Then
            ' An empty code only moves focus to the grid, and the data already shown stays on
            ' screen.
            dgv.Select()
        Else

            ' resetta il testata in ogni caso
            txtBill.Text = ""
            lblBolla.Text = ""
            lblCommessa.Text = String.Empty
            lblOperaz.Text = String.Empty
            lblOrder.Text = String.Empty
            dgv.Rows.Clear()
            If Not Globali.ValidaFormatoBolla(billCode) Then

                lblMessages.Text = String.Format("IL CODICE BOLLA [{0}] NON E' DI FORMATO VALIDO", billCode)
                SetCurrentOrder(Nothing, False)

            Else

                Try

                    ' legge le parti della bolla
                    annoBolla = Convert.ToInt32(billCode.Substring(0, 4))
                    numBolla = Convert.ToInt32(billCode.Substring(4))

                Catch ex As Exception

                    lblMessages.Text = String.Format("IL CODICE BOLLA [{0}] NON E' DI FORMATO VALIDO", billCode)
                    SetCurrentOrder(Nothing, False)
                    Return

                End Try

                Me.Cursor = Cursors.WaitCursor
                Try

                    ' apre la connessione
                    cn = New SqlConnection(Settings.ConnectionString)
                    cn.Open()

                    ' dati bolle produzione
                    cmd = New SqlCommand("SELECT * FROM GARROTIX_VISTABOLLELAVORAZIONE WHERE ANNOBOLLA=@AnnoBolla AND NUMEROBOLLA=@NumeroBolla", cn)
                    With cmd.Parameters
                        .Add("AnnoBolla", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = annoBolla
                        .Add("NumeroBolla", SqlDbType.Int, 4, "NUMEROBOLLA").Value = numBolla
                    End With

                    ' esegue
                    rd = cmd.ExecuteReader()
                    ' Only the first matching row is used.
                    If rd.Read() Then

                        ' crea l'ordine e lo imposta come corrente
                        Dim b As New Bolla
                        b.AnnoBolla = annoBolla
                        b.NumeroBolla = numBolla
                        ' Example: C, 24, 15, P and 7 give "C/24/15/P/7".
                        b.OrderID = CStr(rd("TIPOCOM")) & "/" & CStr(rd("ESERCIZIOCOM")) & "/" & CStr(rd("NUMEROCOM")) & "/" & CStr(rd("TIPOORDINE")) & "/" & CStr(rd("NUMEROORDINE"))
                        ' A NULL in any of these columns raises an exception, which the Catch
                        ' below handles.
                        b.CustomerCode = rd("CODCLIENTE")
                        b.CustomerDescription = rd("DSCCLIENTE")
                        b.ItemCode = rd("CODART")
                        b.ItemDescription = rd("DESCRIZIONEART")
                        b.UM = rd("UMGESTIONE")
                        b.Quantity = rd("QTAGESTIONE")

                        ' Operazione
                        Dim operaz As String = rd("OPERAZIONE")
                        Dim descroperaz As String = rd("DSCOPERAZIONE")
                        ' Commessa cliente
                        Dim rifComm As String = rd("RIFCOMMCLI")
                        Dim descComm As String = rd("DESCOMMCLI")

                        ' imposta l'ordine corrente
                        SetCurrentOrder(b)
                        ' Cleared before LoadGrid, which shows its own error here.
                        lblMessages.Text = String.Empty

                        ' aggiorna le informazioni a video
                        If b Is Nothing Then
                            lblCommessa.Text = String.Empty
                            lblOperaz.Text = String.Empty
                            lblOrder.Text = String.Empty
                            dgv.Rows.Clear()
                        Else
                            lblCommessa.Text = rifComm & " " & descComm
                            lblOperaz.Text = operaz & " " & descroperaz
                            lblOrder.Text = b.OrderID & "  " & b.ItemCode & " " & b.ItemDescription & "    " & b.UM & " " & b.Quantity
                            ' LoadGrid opens its own connection, because rd still holds this one
                            ' until it is closed below.
                            LoadGrid(b)
                        End If

                        ' finale
                        rd.Close()
                        ' Leading zeros are lost here, so year 1234 and number 56 show as
                        ' "1234.56".
                        lblBolla.Text = annoBolla & "." & numBolla
                        dgv.Select()

                    Else

                        lblMessages.Text = String.Format("BOLLA [{0}] INESISTENTE", billCode)
                        rd.Close()
                        SetCurrentOrder(Nothing, False)

                    End If

                Catch ex As Exception

                    lblMessages.Text = "ERRORE: " & ex.Message
                    SetCurrentOrder(Nothing, False)

                Finally

                    If Not cn Is Nothing Then
                        cn.Close()
                        cn.Dispose()
                        cn = Nothing
                    End If
                    If Not cmd Is Nothing Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                    rd = Nothing
                    ' The cursor is restored in Finally so a failed query never leaves the wait
                    ' cursor on.
                    Me.Cursor = Cursors.Default

                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Imposta il nuovo ordine corrente
    ''' </summary>
    ''' <param name="b"></param>
    ''' <remarks></remarks>
    Private Sub SetCurrentOrder(ByVal b As Bolla, Optional ByVal forceRefresh As Boolean = False)

        ' Is compares references, so the same instance is skipped unless forceRefresh is set.
        If forceRefresh OrElse Not (b Is _bollaCorrente) Then

            ' verifica la correttezza della bolla ....
            ' ... ma per il momento accetta qualunque bolla
            ' imposta la nuova bolla
            _bollaCorrente = b

        End If

    End Sub

    ''' <summary>
    ''' Seleziona il testo della TextBox quando ottiene il focus
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBill.GotFocus

        Dim txt As TextBox = CType(sender, TextBox)
        ' Selecting all the text lets a new scan replace the previous code.
        txt.SelectAll()

    End Sub

    ''' <summary>
    ''' Ripristina lo sfondo della TextBox quando perde il focus
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txt_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBill.LostFocus

        CType(sender, Control).BackColor = SystemColors.Window

    End Sub


    ''' <summary>
    ''' Riempie la tabella degli stati ordine con i dati corretti
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadGrid(ByVal b As Bolla)

        ' gestisce errori
        Dim cn As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim dgr As DataGridViewRow
        Dim rd As SqlDataReader = Nothing
        Dim selectCommand As String
        Dim causale As Integer

        ' pulizia
        dgv.Rows.Clear()

        ' controlla
        If b Is Nothing Then Return

        ' riempie
        Try

            ' apre connessione
            cn = New SqlConnection(Settings.ConnectionString)
            cn.Open()

            ' apre il reader dei dati
            selectCommand = "SELECT TOP 100 F.PROGRESSIVO, F.CAUSALE, F.CAUSALEOPER, TC.DESCRIZIONE AS DESCAUSALE, " & _
                            "F.NOTELAV, D.NOME, D.COGNOME, F.DATAMODIFICA, F.NOTELAV " & _
                            "FROM " & _
                            "TDA_FEEDBACK F " & _
                            "INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO C ON F.PROGRESSIVO=C.RIFPROGRESSIVO " & _
                            "INNER JOIN TABELLADIPENDENTI D ON C.DIPENDENTE=D.CODICE " & _
                            "INNER JOIN GARROTIX_VISTABOLLELAVORAZIONE V ON C.ANNOBOLLA=V.ANNOBOLLA AND C.NUMEROBOLLA=V.NUMEROBOLLA " & _
                            "LEFT OUTER JOIN GARROTIX_TABCAUSALILAV TC ON F.CAUSALEOPER=TC.CODICE " & _
                            "WHERE V.ANNOBOLLA =@AnnoBolla AND V.NUMEROBOLLA =@NumeroBolla " & _
                            "ORDER BY F.PROGRESSIVO DESC"
            cmd = New SqlCommand(selectCommand, cn)
            With cmd.Parameters
                .Add("AnnoBolla", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = b.AnnoBolla
                .Add("NumeroBolla", SqlDbType.Int, 4, "NUMEROBOLLA").Value = b.NumeroBolla
            End With
            ' CloseConnection makes closing the reader close cn as well.
            rd = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While rd.Read()

                dgr = dgv.Rows(dgv.Rows.Add)

                ' Id
                dgr.Cells("ID").Value = rd("PROGRESSIVO")
                ' Operatore
                dgr.Cells("Operatore").Value = rd("NOME").ToString() & " " & rd("COGNOME").ToString()

                ' Data/ora
                dgr.Cells("DataOra").Value = Format(Date.Parse(rd("DATAMODIFICA")), "dd/MM/yyyy H:mm")

                ' tipo
                causale = Helpers.SafeConvertFieldValue(rd("CAUSALE"), -1)
                ' Each code is read from the parameters again for every row, with 0 when the
                ' parameter is missing. The first match wins, and a code that matches none leaves
                ' TIPO REG. empty.
                If causale = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "ILAV_CAU", 0) Then
                    dgr.Cells("TipoReg").Value = "INIZIO LAV"
                ElseIf causale = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "FLAV_CAU", 0) Then
                    dgr.Cells("TipoReg").Value = "FINE LAV"
                ElseIf causale = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "RIAP_CAU", 0) Then
                    dgr.Cells("TipoReg").Value = "RIAPERTURA"
                ElseIf causale = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "CHIUSURA_CAU", 0) Then
                    dgr.Cells("TipoReg").Value = "CHIUSURA"
                End If

                ' Causale generica pausa lavoro
                If rd("CAUSALEOPER") = 0 Then
                    dgr.Cells("CAUSALE").Value = ""
                Else
                    dgr.Cells("Causale").Value = rd("CAUSALEOPER") & " - " & rd("DESCAUSALE")
                End If

                ' note 
                dgr.Cells("NoteLav").Value = rd("NOTELAV")

            End While

        Catch ex As Exception

            lblMessages.Text = "ERRORE: " & ex.Message

        Finally

            ' libera le risorse
            If Not cn Is Nothing Then
                cn.Dispose()
                cn = Nothing
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
            If Not rd Is Nothing AndAlso Not rd.IsClosed Then rd.Close()
            rd = Nothing

        End Try


    End Sub
End Class
