' Lists the latest 100 feedback records of the current operator in a grid and returns to the main
' form on cancel. FormShow clears the grid, queries the database for the operator held in
' GenericCache and fills one grid row per record, then shows the form even if the query failed.
' FormHide only hides it. F11, the cancel button and the main form's FormShow make up the way
' back.
Imports System.Data.SqlClient

Friend Class frmQuery
    Inherits WorkerForm

    Friend Overrides Sub FormShow(ByVal message As String)
        Me.Cursor = Cursors.WaitCursor

        'pulisco la griglia
        Me.dgv.Rows.Clear()

        ' Without a current operator only the error label is set, so the grid stays empty but the
        ' form is still shown.
        If GenericCache.CurrentOperator Is Nothing Then
            Me.lblMessages.Text = "ERRORE - NESSUN OPERATORE CORRENTE"
        Else

            Dim conn As SqlConnection = Nothing
            Dim sql As String = Nothing
            Dim cmd As SqlCommand = Nothing
            Dim rs As SqlDataReader = Nothing

            Me.lblOperatorBadge.Text = GenericCache.CurrentOperator.Badge
            Me.lblOperatorDescription.Text = GenericCache.CurrentOperator.Description

            Try

                'apro la connessione col db
                conn = New SqlConnection(Settings.ConnectionString)
                conn.Open()

                'leggo gli ultimi 100 inserimenti dell'operatore corrente
                sql = "SELECT TOP 100 F.PROGRESSIVO, F.CAUSALE, " & _
                      "F.CAUSALEOPER, TC.DESCRIZIONE AS DESCAUSALE, " & _
                      "F.CAUSALEMOV, TC.DESCRIZIONE AS DESCAUSALE, " & _
                      "F.NOTELAV, " & _
                      "V.TIPOCOM, V.ESERCIZIOCOM, V.NUMEROCOM, " & _
                      "F.DATAMODIFICA, " & _
                      "F.NOTELAV, " & _
                      "V.RIFCOMMCLI, V.OPERAZIONE, V.DSCOPERAZIONE " & _
                      "FROM TDA_FEEDBACK F " & _
                      "INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO C ON F.PROGRESSIVO=C.RIFPROGRESSIVO " & _
                      "INNER JOIN GARROTIX_VISTABOLLELAVORAZIONE V ON C.ANNOBOLLA=V.ANNOBOLLA AND C.NUMEROBOLLA=V.NUMEROBOLLA " & _
                      "LEFT OUTER JOIN GARROTIX_TABCAUSALILAV TC " & _
                      "ON F.CAUSALEOPER=TC.CODICE " & _
                      "WHERE C.DIPENDENTE = @DIPENDENTE " & _
                      "ORDER BY F.PROGRESSIVO DESC"

                cmd = New SqlCommand(sql, conn)
                ' Concatenating with an empty string turns a Nothing code into an empty string, so
                ' the parameter is never null.
                cmd.Parameters.AddWithValue("@DIPENDENTE", "" & GenericCache.CurrentOperator.Code)
                ' CloseConnection ties the connection to the reader, so closing the reader also
                ' closes the connection.
                rs = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                While rs.Read

                    'riempio una riga di datagridview
                    Dim idx As Integer = Me.dgv.Rows.Add
                    Dim row As DataGridViewRow = Me.dgv.Rows(idx)
                    row.Cells("ID").Value = rs("PROGRESSIVO")
                    ' The value is parsed from its string form and shown as day/month/year with a
                    ' 24-hour hour without leading zero.
                    row.Cells("DataOra").Value = Format(DateTime.Parse(rs("DATAMODIFICA")), "dd/MM/yyyy H:mm")

                    ' A null CAUSALE becomes -1 here. Each Case reads its parameter (default 0) in
                    ' order and the first equal one wins, so CAUSALE 3 with ILAV_CAU set to 3
                    ' gives "INIZIO LAV". When nothing matches, TipoReg stays blank.
                    Select Case Helpers.SafeConvertFieldValue(Of Integer)(rs("CAUSALE"), -1)

                        Case Parameters.GetINTParameterValue(Settings.ParametersGroupName, "ILAV_CAU", 0)
                            row.Cells("TipoReg").Value = "INIZIO LAV"

                        Case Parameters.GetINTParameterValue(Settings.ParametersGroupName, "FLAV_CAU", 0)
                            row.Cells("TipoReg").Value = "FINE LAV"

                        Case Parameters.GetINTParameterValue(Settings.ParametersGroupName, "RIAP_CAU", 0)
                            row.Cells("TipoReg").Value = "RIAPERTURA"

                        Case Parameters.GetINTParameterValue(Settings.ParametersGroupName, "CHIUSURA_CAU", 0)
                            row.Cells("TipoReg").Value = "CHIUSURA"

                    End Select


                    row.Cells("COMMESSA").Value = rs("RIFCOMMCLI")

                    ' Joins three view fields with slashes, so type A, year 24 and number 15 give
                    ' "A/24/15".
                    row.Cells("ORDINE").Value = rs("TIPOCOM") + "/" + rs("ESERCIZIOCOM").ToString() + "/" + rs("NUMEROCOM").ToString()
                    row.Cells("OPERAZIONE").Value = rs("OPERAZIONE").ToString() + "/" + rs("DSCOPERAZIONE").ToString()

                    'causale
                    If (Not IsDBNull(rs("CAUSALEOPER"))) AndAlso (rs("CAUSALEOPER") <> 0) Then
                        row.Cells("CAUSALE").Value = rs("CAUSALEOPER") & " - " & rs("DESCAUSALE")
                    Else
                        row.Cells("CAUSALE").Value = ""
                    End If

                    row.Cells("NOTELAV").Value = rs("NOTELAV")

                End While

            Catch ex As Exception
                ' Any failure is only reported in the label, and rows added before the error stay
                ' in the grid.
                Me.lblMessages.Text = "ERRORE: " & ex.Message
            Finally
                'chiudo le risorse ocn il database
                If conn IsNot Nothing Then
                    ' The connection is disposed before the reader is closed, and each object is
                    ' checked first because an early failure can leave it Nothing.
                    conn.Dispose()
                    conn = Nothing
                End If
                sql = Nothing

                If cmd IsNot Nothing Then
                    cmd.Dispose()
                    cmd = Nothing
                End If
                If (rs IsNot Nothing) AndAlso (Not rs.IsClosed) Then
                    rs.Close()
                End If
                rs = Nothing
            End Try

        End If

        Me.Cursor = Cursors.Default
        ' The form is made visible on every path, including errors.
        Me.Visible = True
    End Sub

    Friend Overrides Sub FormHide()
        Me.Visible = False
    End Sub

    Private Sub frmQuery_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Every key starts as handled and suppressed. Case Else gives back all keys except F11 so
        ' they keep their normal behaviour.
        e.Handled = True
        e.SuppressKeyPress = True

        Select Case e.KeyCode
            Case Keys.F11
                ' F11 only cancels when the cancel button is enabled, the same as pressing the
                ' button.
                If btnCancel.Enabled Then
                    Call OnCancel()
                End If

            Case Else
                e.Handled = False
                e.SuppressKeyPress = False
        End Select
    End Sub

    ''' <summary>
    ''' Hides this form, then shows the cached MainForm with an empty message.
    ''' </summary>
    Private Sub OnCancel()
        'nasconde la maschera corrente
        FormHide()

        'mostra la maschera principale
        WorkerFormsCache.GetForm(Of MainForm)().FormShow(String.Empty)
    End Sub

    Private Sub btnCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCancel.MouseDown
        ' Reacts on mouse down, so the cancel runs before the button is released.
        Call OnCancel()
    End Sub

    Private Sub lblTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitleBar.MouseDown
        ' Mouse capture is released first, then a window message is sent to this form's own
        ' handle.
        Helpers.ReleaseCapture()
        Helpers.SendMessage(Me.Handle, 161, 2, 0)
    End Sub

End Class
