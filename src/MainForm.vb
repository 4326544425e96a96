' The form is the program's entry point and its operator login screen. Main allows one running
' copy, loads settings.xml from beside the executable, tests the database connection and loads
' parameters, and only then builds the form, registers it in WorkerFormsCache and a global hot
' key, and runs the message loop. The operator types a badge and presses Return; until a valid
' badge is accepted the job buttons stay disabled. An optional SessionTimeout logs the operator
' out after TIMER_OP seconds without a reset. Each job button hides this form and shows another
' worker form at the same position, stopping the timer meanwhile; GenericCache carries the current
' operator and hot key manager to the other forms.
Imports System.Diagnostics
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Threading

Friend Class MainForm
    Inherits WorkerForm

    ''' <summary>
    ''' Guards Dispose so the hot keys are unregistered only once even if Dispose is called again.
    ''' </summary>
    Private _disposed As Boolean = False
    ''' <summary>
    ''' Stays Nothing when TIMER_OP is 0 or less, which is why every use is null-checked; WithEvents
    ''' routes its TimeOut event to _timeout_TimeOut.
    ''' </summary>
    Private WithEvents _timeout As SessionTimeout
    Private _inputBuffer As String = String.Empty

    ''' <summary>
    ''' Name of the system-wide mutex that Main uses to detect a copy already running; any process
    ''' holding a mutex with this name blocks startup.
    ''' </summary>
    Private Shared _applicationGUID As String = "4BCCA892-373B-44B2-9BB9-47CC56ECCC61"

#Region " Gestione eccezioni "
    ''' <summary>
    ''' Handles exceptions raised on the UI thread; it only shows message and stack trace, and after
    ''' it returns the application keeps running.
    ''' </summary>
    Private Shared Sub ManageThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        Dim sb As New StringBuilder()
        sb.Append("Generic Thread Exception")
        sb.Append(Environment.NewLine)
        sb.Append("Error message: ")
        sb.Append(e.Exception.Message)
        sb.Append(Environment.NewLine)
        sb.Append("Stack trace: ")
        sb.Append(e.Exception.StackTrace.ToString())
        sb.Append(Environment.NewLine)
        MessageBox.Show(sb.ToString())
    End Sub

    ''' <summary>
    ''' ExceptionObject is typed Object, so ToString is used; for an Exception it includes type,
    ''' message and stack trace. The process still ends after this handler returns.
    ''' </summary>
    Private Shared Sub ManageApplicationDomainException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim sb As New StringBuilder()
        sb.Append("Generic Application Domain Exception")
        sb.Append(Environment.NewLine)
        sb.Append("Error message: ")
        sb.Append(e.ExceptionObject.ToString())
        MessageBox.Show(sb.ToString())
    End Sub
#End Region

#Region " Main "
    ''' <summary>
    ''' Each startup check that fails shows a message and simply returns. The order matters:
    ''' parameters need the connection string from settings, and the form constructor reads
    ''' parameters, so the form is built last.
    ''' </summary>
    <STAThread()> _
    Friend Shared Sub Main()
        AddHandler Application.ThreadException, AddressOf ManageThreadException
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf ManageApplicationDomainException

        Dim conn As SqlConnection
        Dim hotKeys As HotKeyManager
        ' Created without ownership; WaitOne(0) then tries to take it without waiting and returns
        ' False at once if another process holds it.
        Dim appMutex As New Mutex(False, _applicationGUID)
        Dim frm As MainForm
        Dim settingsFile As String

        If Not appMutex.WaitOne(0, False) Then
            MessageBox.Show("IL PROGRAMMA E' GIA' IN ESECUZIONE", My.Resources.GlobalResources.APPLICATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' The settings file is found next to the executable, not in the working directory, so
            ' shortcuts with another start folder still work.
            settingsFile = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
            settingsFile = Path.Combine(settingsFile, "settings.xml")
            If Not File.Exists(settingsFile) Then
                MessageBox.Show(String.Format("IMPOSSIBILE AVVIARE IL PROGRAMMA. FILE DI CONFIGURAZIONE [{0}] NON TROVATO.", settingsFile), My.Resources.GlobalResources.APPLICATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If Not Settings.LoadSettingsFromFile(settingsFile) Then
                    MessageBox.Show(String.Format("IMPOSSIBILE AVVIARE IL PROGRAMMA. IL FILE DI CONFIGURAZIONE [{0}] HA FORMATO NON CORRETTO.", settingsFile), My.Resources.GlobalResources.APPLICATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The connection is opened only to prove the connection string and server
                    ' work; Finally closes or disposes it in every case, including the Return from
                    ' the Catch.
                    conn = Nothing
                    Try
                        conn = New SqlConnection(Settings.ConnectionString)
                        conn.Open()
                    Catch ex As Exception
                        MessageBox.Show(String.Format("IMPOSSIBILE CONNETTERSI AL DATABASE UTILIZZANDO LA STRINGA DI CONNESSIONE [{0}]. CONTROLLARE CHE LA STRINGA SIA CORRETTA E CHE IL DATABASE SERVER SIA RAGGIUNGIBILE.", Settings.ConnectionString), My.Resources.GlobalResources.APPLICATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    Finally
                        If conn IsNot Nothing Then
                            If conn.State = ConnectionState.Open Then
                                conn.Close()
                            Else
                                conn.Dispose()
                            End If
                            conn = Nothing
                        End If
                    End Try

                    ' The parameters are loaded through the connection string alone, so the test
                    ' connection above is not kept open for them.
                    If Not Parameters.LoadParameters(Settings.ConnectionString) Then
                        MessageBox.Show("IMPOSSIBILE LEGGERE I PARAMETRI DI CONFIGURAZIONE NELLA TABELLA [GARROTIX_PARAMETRITDA].", My.Resources.GlobalResources.APPLICATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' A group with zero parameters is treated as a wrong group name in the
                        ' settings, since nothing else could be read for it.
                        If Parameters.ParametersCount(Settings.ParametersGroupName) = 0 Then
                            MessageBox.Show(String.Format("IMPOSSIBILE CARICARE I PARAMETRI PER IL GRUPPO DI PARAMETRI [{0}]. CONTROLLARE CHE IL GRUPPO DI PARAMETRI ESISTA NELLA TABELLA [EXP_VISTABOLLELAVORAZIONE] E CHE SIA CORRETTAMENTO IMPOSTATO NEL FILE DI CONFIGURAZIONE '{1}'.", Settings.ParametersGroupName, settingsFile), My.Resources.GlobalResources.APPLICATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' The form goes into WorkerFormsCache before it runs so
                            ' OnActivateApplication and OnQuit see it; FormShow makes it visible
                            ' and sets the initial locked state.
                            frm = New MainForm()
                            WorkerFormsCache.AddForm(Of MainForm)(frm)
                            frm.FormShow(String.Empty)
                            ' The manager is bound to this form's window handle, so WndProc below
                            ' is where its key presses arrive.
                            hotKeys = New HotKeyManager(frm.Handle)
                            GenericCache.CurrentHotKeyManager = hotKeys
                            hotKeys.RegisterKey(Settings.ActivateShortcut, New HotKeyManager.HotKeyPress(AddressOf frm.OnActivateApplication))
                            Application.Run(frm)
                            ' Keeps the mutex reachable until Application.Run returns; otherwise
                            ' it could be collected during the run and a second copy could start.
                            GC.KeepAlive(appMutex)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region " Costruttore "
    ''' <summary>
    ''' Visual styles are enabled before InitializeComponent so the controls pick them up. TIMER_OP
    ''' defaults to 0, which means no timeout; the timer is created stopped and first runs on
    ''' ResetTimeout.
    ''' </summary>
    Friend Sub New()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.DoEvents()
        Me.InitializeComponent()
        Dim timerInterval As Integer = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "TIMER_OP", 0)
        If timerInterval > 0 Then
            Me._timeout = New SessionTimeout(timerInterval)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Releases every hot key of the shared manager, once, after the base disposal.
    ''' </summary>
    Protected Overloads Sub Dispose()
        MyBase.Dispose()
        If Not _disposed Then
            If GenericCache.CurrentHotKeyManager IsNot Nothing Then
                GenericCache.CurrentHotKeyManager.UnregisterAll()
            End If
            _disposed = True
        End If
    End Sub

    ''' <summary>
    ''' A blank or whitespace badge is ignored, but a non-blank one is validated untrimmed. A
    ''' rejected badge logs out, stops the timer and locks the buttons; an accepted one unlocks them
    ''' and restarts the timer from the full interval.
    ''' </summary>
    Private Sub OnValidateOperator(ByVal operatorBadge As String)
        Dim op As [Operator]
        If operatorBadge.Trim() = String.Empty Then
        Else
            op = [Operator].ValidateOperator(operatorBadge)
            If op Is Nothing Then
                lblMessages.Text = String.Format("OPERATORE [{0}] NON VALIDO", operatorBadge)
                txtOperatorBadge.Text = String.Empty
                txtOperatorBadge.Select()
                SetCurrentOperator(Nothing)
                If _timeout IsNot Nothing Then _timeout.Stop()
                FormLock(True)
            Else
                lblMessages.Text = String.Empty
                txtOperatorBadge.Text = String.Empty
                FormLock(False)
                SetCurrentOperator(op)
                If _timeout IsNot Nothing Then _timeout.ResetTimeout()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting stop makes SessionTimeout halt the timer, so it does not fire again until the next
    ''' ResetTimeout after a new login.
    ''' </summary>
    Private Sub _timeout_TimeOut(ByVal sender As SessionTimeout, ByRef [stop] As Boolean) Handles _timeout.TimeOut
        [stop] = True
        txtOperatorBadge.Text = String.Empty
        SetCurrentOperator(Nothing)
        FormLock(True)
        txtOperatorBadge.Select()
    End Sub

    ''' <summary>
    ''' Return validates only while the badge box has focus; elsewhere it does nothing.
    ''' </summary>
    Private Sub ValidateData()
        If Me.ActiveControl Is txtOperatorBadge Then
            OnValidateOperator(txtOperatorBadge.Text)
        End If
    End Sub

    ''' <summary>
    ''' GenericCache.CurrentOperator is shared state read by FormShow and other forms, so logging
    ''' out here also affects them. Example label: badge 123 gives "[123] " followed by the
    ''' description.
    ''' </summary>
    Private Sub SetCurrentOperator(ByVal op As [Operator])
        If op Is Nothing Then
            lblOperatorDescription.BackColor = SystemColors.Control
            lblOperatorDescription.Text = String.Empty
        Else
            lblOperatorDescription.BackColor = Color.LightGreen
            lblOperatorDescription.Text = "[" & op.Badge & "] " & op.Description
        End If
        GenericCache.CurrentOperator = op
    End Sub

    ''' <summary>
    ''' Messages with this number carry the hot key id in WParam, which is passed to the shared
    ''' manager; the base handler still processes every message.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = 786 Then
            If GenericCache.CurrentHotKeyManager IsNot Nothing Then
                GenericCache.CurrentHotKeyManager.OnHotKeyPress(m.WParam.ToInt32())
            End If
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Brings each visible cached worker form to the front; hidden forms are skipped, so only the
    ''' screen currently shown is raised.
    ''' </summary>
    Private Sub OnActivateApplication()
        For Each wf As WorkerForm In WorkerFormsCache.Forms
            If wf IsNot Nothing Then
                If wf.Visible Then
                    wf.Activate()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs at startup and whenever another screen returns here; the lock state follows
    ''' GenericCache.CurrentOperator, so an operator still logged in keeps the buttons enabled and
    ''' the timer restarts.
    ''' </summary>
    Friend Overrides Sub FormShow(ByVal message As String)
        If GenericCache.CurrentOperator Is Nothing Then
            If _timeout IsNot Nothing Then _timeout.Stop()
            FormLock(True)
        Else
            If _timeout IsNot Nothing Then _timeout.ResetTimeout()
            FormLock(False)
        End If
        Me.Visible = True
        lblMessages.Text = message
        txtOperatorBadge.Focus()
    End Sub

    ''' <summary>
    ''' The quit button is not touched, so it stays usable while locked.
    ''' </summary>
    Private Sub FormLock(ByVal lock As Boolean)
        btnStartJob.Enabled = Not lock
        btnFinishJob.Enabled = Not lock
        btnChiudiFase.Enabled = Not lock
        btnQuery.Enabled = Not lock
        btnQueryOrder.Enabled = Not lock
    End Sub

    Friend Overrides Sub FormHide()
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Each shortcut checks its button's Enabled state, so a locked form ignores F6 to F10 just as
    ''' it ignores the disabled buttons. Handled keys are suppressed so no KeyPress follows; any
    ''' other key passes through unchanged.
    ''' </summary>
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        e.Handled = True
        e.SuppressKeyPress = True
        Select Case e.KeyCode
            Case Keys.F6
                If btnStartJob.Enabled Then OnStartJob()
            Case Keys.F7
                If btnFinishJob.Enabled Then OnFinishJob()
            Case Keys.F8
                If btnChiudiFase.Enabled Then OnChiusuraFase()
            Case Keys.F9
                If btnQuery.Enabled Then OnQuery()
            Case Keys.F10
                If btnQueryOrder.Enabled Then OnQueryOrder()
            Case Keys.F11
                If btnQuit.Enabled Then OnQuit()
            Case Keys.Return
                ValidateData()
            Case Else
                e.Handled = False
                e.SuppressKeyPress = False
        End Select
    End Sub

    ''' <summary>
    ''' Any character typed while focus is elsewhere restarts badge entry with that character, so a
    ''' scan or typing always lands in the badge box; Tab is left alone so focus can still move.
    ''' </summary>
    Private Sub MainForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Me.ActiveControl IsNot txtOperatorBadge Then
            If e.KeyChar <> ControlChars.Tab Then
                txtOperatorBadge.Text = CStr(e.KeyChar)
                ' Focusing selects all the text (txt_GotFocus), so the caret is set afterwards.
                txtOperatorBadge.Select()
                txtOperatorBadge.Select(txtOperatorBadge.Text.Length, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires on press rather than click; disabled buttons raise no mouse events, so FormLock blocks
    ''' these as well.
    ''' </summary>
    Private Sub btnStartJob_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnStartJob.MouseDown
        OnStartJob()
    End Sub

    Private Sub btnFinishJob_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFinishJob.MouseDown
        OnFinishJob()
    End Sub

    Private Sub btnQuery_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnQuery.MouseDown
        OnQuery()
    End Sub

    Private Sub btnQueryOrder_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnQueryOrder.MouseDown
        OnQueryOrder()
    End Sub

    Private Sub btnChiudiFase_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnChiudiFase.MouseDown
        OnChiusuraFase()
    End Sub

    Private Sub btnQuit_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnQuit.MouseDown
        OnQuit()
    End Sub

    ''' <summary>
    ''' Any key or click restarts the session timer. ValidaInizioLavoro returns an empty string to
    ''' allow the job, or a message that is shown instead; exceptions are shown in the label too.
    ''' </summary>
    Private Sub OnStartJob()
        Dim result As String
        Dim frm As frmBeginJob
        If _timeout IsNot Nothing Then _timeout.ResetTimeout()
        Try
            result = Globali.ValidaInizioLavoro()
            If result = "" Then
                ' The timer stays stopped while another screen is open, so the operator is not
                ' logged out from behind it. A refusal leaves it running.
                If _timeout IsNot Nothing Then _timeout.Stop()
                frm = New frmBeginJob()
                Helpers.CopyFormPosition(Me, frm)
                FormHide()
                frm.FormShow(String.Empty)
            Else
                lblMessages.Text = result
            End If
        Catch ex As Exception
            lblMessages.Text = "ERRORE: " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' annoBolla and numeroBolla start at 0, are passed to ValidaFineLavoro and then to the
    ''' frmEndJob constructor.
    ''' </summary>
    Private Sub OnFinishJob()
        Dim annoBolla As Integer = 0
        Dim numeroBolla As Integer = 0
        Dim result As String
        Dim frm As frmEndJob
        If _timeout IsNot Nothing Then _timeout.ResetTimeout()
        Try
            result = Globali.ValidaFineLavoro(annoBolla, numeroBolla)
            If result = "" Then
                If _timeout IsNot Nothing Then _timeout.Stop()
                frm = New frmEndJob(annoBolla, numeroBolla)
                Helpers.CopyFormPosition(Me, frm)
                FormHide()
                frm.FormShow(String.Empty)
            Else
                lblMessages.Text = result
                Return
            End If
        Catch ex As Exception
            lblMessages.Text = "ERRORE: " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' No validation step here: the screen opens whenever the button is enabled.
    ''' </summary>
    Private Sub OnChiusuraFase()
        Dim frm As frmChiusuraFase
        If _timeout IsNot Nothing Then _timeout.ResetTimeout()
        Try
            If _timeout IsNot Nothing Then _timeout.Stop()
            frm = New frmChiusuraFase()
            Helpers.CopyFormPosition(Me, frm)
            FormHide()
            frm.FormShow(String.Empty)
        Catch ex As Exception
            lblMessages.Text = "ERRORE: " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The query screen is reused from the cache, so it keeps its state between visits. The timer
    ''' is stopped without a prior reset, and nothing here catches exceptions.
    ''' </summary>
    Private Sub OnQuery()
        Dim frm As frmQuery
        If _timeout IsNot Nothing Then _timeout.Stop()
        If WorkerFormsCache.ContainsForm(Of frmQuery)() Then
            frm = WorkerFormsCache.GetForm(Of frmQuery)()
        Else
            frm = New frmQuery()
            WorkerFormsCache.AddForm(Of frmQuery)(frm)
        End If
        Helpers.CopyFormPosition(Me, frm)
        FormHide()
        frm.FormShow(String.Empty)
    End Sub

    Private Sub OnQueryOrder()
        Dim frm As frmQueryOrder
        If _timeout IsNot Nothing Then _timeout.Stop()
        If WorkerFormsCache.ContainsForm(Of frmQueryOrder)() Then
            frm = WorkerFormsCache.GetForm(Of frmQueryOrder)()
        Else
            frm = New frmQueryOrder()
            WorkerFormsCache.AddForm(Of frmQueryOrder)(frm)
        End If
        Helpers.CopyFormPosition(Me, frm)
        FormHide()
        frm.FormShow(String.Empty)
    End Sub

    ''' <summary>
    ''' Quitting is left to WorkerFormsCache.ClearCache, which also holds this form since Main added
    ''' it.
    ''' </summary>
    Private Sub OnQuit()
        WorkerFormsCache.ClearCache(True)
    End Sub

    ''' <summary>
    ''' Selecting all lets the next typed badge replace the previous text.
    ''' </summary>
    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOperatorBadge.GotFocus
        Dim txt As TextBox = CType(sender, TextBox)
        txt.SelectAll()
    End Sub

    Private Sub txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOperatorBadge.LostFocus
    End Sub

    ''' <summary>
    ''' Releases the mouse capture before sending this form's own window the message built from
    ''' these numbers.
    ''' </summary>
    Private Sub lblTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitleBar.MouseDown
        Helpers.ReleaseCapture()
        Helpers.SendMessage(Me.Handle, 161, 2, 0)
    End Sub

#Region " SessionTimeout "
    ''' <summary>
    ''' Wraps a WinForms timer whose Tick runs on the UI thread, so TimeOut handlers may touch
    ''' controls. Interval is in seconds; the timer repeats until a handler sets stop or Stop is
    ''' called.
    ''' </summary>
    Private Class SessionTimeout
        Implements IDisposable

        Private _interval As Integer = 60
        Private _timer As System.Windows.Forms.Timer
        Private _disposed As Boolean = False

        Friend Event TimeOut(ByVal sender As SessionTimeout, ByRef [stop] As Boolean)

        Friend Sub New()
            _timer = New System.Windows.Forms.Timer()
            ' Seconds become milliseconds: 300 gives 300000 ms, five minutes. Values above 2147483
            ' overflow the Integer multiply and throw.
            _timer.Interval = _interval * 1000
            AddHandler _timer.Tick, AddressOf Tick
        End Sub

        Friend Sub New(ByVal interval As Integer)
            ' Chains to the parameterless constructor so the timer exists and Tick is hooked, then
            ' replaces the default of 60 seconds.
            Me.New()
            _interval = interval
            _timer.Interval = _interval * 1000
        End Sub

        Friend Sub Start()
            _timer.Start()
        End Sub

        Friend Sub [Stop]()
            _timer.Stop()
        End Sub

        ''' <summary>
        ''' Stopping before starting restarts the count from zero rather than continuing the current
        ''' period.
        ''' </summary>
        Friend Sub ResetTimeout()
            _timer.Stop()
            _timer.Start()
        End Sub

        Friend Property Interval() As Integer
            Get
                Return _interval
            End Get
            Set(ByVal value As Integer)
                _interval = value
                _timer.Interval = _interval * 1000
            End Set
        End Property

        ''' <summary>
        ''' The flag starts False, so the timer keeps repeating unless a handler asks to stop.
        ''' </summary>
        Private Sub Tick(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim stopTimer As Boolean = False
            RaiseEvent TimeOut(Me, stopTimer)
            If stopTimer Then
                Me.Stop()
            End If
        End Sub

        ''' <summary>
        ''' Only the managed timer needs releasing; it is unhooked, disabled and disposed once, and
        ''' later calls do nothing.
        ''' </summary>
        Protected Friend Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not _disposed Then
                If disposing Then
                    RemoveHandler _timer.Tick, AddressOf Tick
                    _timer.Enabled = False
                    _timer.Dispose()
                    _timer = Nothing
                End If
            End If
            _disposed = True
        End Sub

        Friend Sub Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
            Me.Dispose()
        End Sub
    End Class
#End Region
End Class
