Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the program started on the test database as Main starts it, keys
''' delivered to a screen as KeyPreview delivers them, modal dialogs answered with their own keys,
''' and rows read back from the database.
''' </summary>
Friend Module Shop
    Friend ReadOnly SettingsFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "test-settings.xml")
    Private _answer As EventHandler

    ''' <summary>
    ''' Settings and parameters loaded as Main loads them, once in the process as Main does; no
    ''' screen, operator or registration left from an earlier test.
    ''' </summary>
    Friend Sub Begin()
        Assert.True(Settings.LoadSettingsFromFile(SettingsFile))
        If Parameters.ParametersCount(Settings.ParametersGroupName) = 0 Then Assert.True(Parameters.LoadParameters(Settings.ConnectionString))
        If _answer IsNot Nothing Then RemoveHandler Application.Idle, _answer
        WorkerFormsCache.ClearCache(True)
        For Each screen As Form In Application.OpenForms.Cast(Of Form)().ToList()
            screen.Dispose()
        Next
        GenericCache.CurrentOperator = Nothing
        Execute("DELETE FROM TDA_DETTFEEDBACK_TEMPI")
        Execute("DELETE FROM TDA_DETTFEEDBACK_CONSUNTIVO")
        Execute("DELETE FROM TDA_FEEDBACK")
    End Sub

    ''' <summary>The main screen, created, cached and shown as Main does.</summary>
    Friend Function StartMain() As MainForm
        Dim frm As New MainForm()
        WorkerFormsCache.AddForm(Of MainForm)(frm)
        frm.FormShow(String.Empty)
        Return frm
    End Function

    ''' <summary>The main screen with the operator of this badge signed in.</summary>
    Friend Function SignIn(badge As String) As MainForm
        Dim main As MainForm = StartMain()
        Enter(main, main.txtOperatorBadge, badge)
        Return main
    End Function

    ''' <summary>F6, the slip scanned, F10: the operator starts work on it.</summary>
    Friend Sub StartWork(main As MainForm, slip As String)
        Press(main, Keys.F6)
        Dim begin As frmBeginJob = Shown(Of frmBeginJob)()
        Enter(begin, begin.txtBill, slip)
        Press(begin, Keys.F10)
    End Sub

    ''' <summary>F7, the reason entered, F10: the operator ends the open work.</summary>
    Friend Sub FinishWork(main As MainForm, reason As String)
        Press(main, Keys.F7)
        Dim finish As frmEndJob = Shown(Of frmEndJob)()
        Enter(finish, finish.txtCausale, reason)
        Press(finish, Keys.F10)
    End Sub

    ''' <summary>F8, the slip scanned, F10: the operator closes its phase.</summary>
    Friend Sub ClosePhase(main As MainForm, slip As String)
        Press(main, Keys.F8)
        Dim closing As frmChiusuraFase = Shown(Of frmChiusuraFase)()
        Enter(closing, closing.txtBill, slip)
        Press(closing, Keys.F10)
    End Sub

    ''' <summary>A key pressed on a screen, which sees it first through KeyPreview.</summary>
    Friend Sub Press(screen As Control, key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(screen, New Object() {New KeyEventArgs(key)})
    End Sub

    ''' <summary>A code typed or scanned into a box, then Enter.</summary>
    Friend Sub Enter(screen As ContainerControl, box As TextBox, code As String)
        screen.ActiveControl = box
        box.Text = code
        Press(screen, Keys.Return)
    End Sub

    ''' <summary>The screen of this kind that is on view.</summary>
    Friend Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' When the modal dialog T opens, look runs on it (to read or to type), then key is pressed on it.
    ''' </summary>
    Friend Sub Answer(Of T As Form)(key As Keys, Optional look As Action(Of T) = Nothing)
        _answer = Sub(sender, e)
                      Dim dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                      If dialog Is Nothing Then Return
                      RemoveHandler Application.Idle, _answer
                      _answer = Nothing
                      If look IsNot Nothing Then look(dialog)
                      Press(dialog, key)
                  End Sub
        AddHandler Application.Idle, _answer
    End Sub

    ''' <summary>Whether the condition comes true within a second, the screens' messages handled meanwhile.</summary>
    Friend Function Within(condition As Func(Of Boolean)) As Boolean
        For n As Integer = 1 To 20
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(50)
        Next
        Return False
    End Function

    Private Function Command(connection As SqlConnection, sql As String, values As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, connection)
        For n As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & n, values(n))
        Next
        Return cmd
    End Function

    Friend Sub Execute(sql As String, ParamArray values As Object())
        Using connection As New SqlConnection(Settings.ConnectionString)
            connection.Open()
            Command(connection, sql, values).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' A start of work (ILAV_CAU) by operator 1 on the slip, as a feedback with its detail row and
    ''' no time row.
    ''' </summary>
    Friend Sub StartWithoutTimeRow(annoBolla As Integer, numeroBolla As Integer)
        Execute("INSERT INTO TDA_FEEDBACK (PROGRESSIVO, CAUSALE) VALUES (@p0, @p1)", 900, 1)
        Execute("INSERT INTO TDA_DETTFEEDBACK_CONSUNTIVO (RIFPROGRESSIVO, DIPENDENTE, ANNOBOLLA, NUMEROBOLLA) VALUES (@p0, @p1, @p2, @p3)", 900, 1, annoBolla, numeroBolla)
    End Sub

    ''' <summary>The action, while the database refuses every time row, the last insert of a feedback.</summary>
    Friend Sub RefusingTimeRows(action As Action)
        Execute("ALTER TABLE TDA_DETTFEEDBACK_TEMPI ADD CONSTRAINT NO_TIME_ROWS CHECK (IDRIGA < 0)")
        Try
            action()
        Finally
            Execute("ALTER TABLE TDA_DETTFEEDBACK_TEMPI DROP CONSTRAINT NO_TIME_ROWS")
        End Try
    End Sub

    ''' <summary>The rows of a query, each as its values in column order.</summary>
    Friend Function Rows(sql As String, ParamArray values As Object()) As List(Of Object())
        Dim result As New List(Of Object())
        Using connection As New SqlConnection(Settings.ConnectionString)
            connection.Open()
            Using reader As SqlDataReader = Command(connection, sql, values).ExecuteReader()
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    reader.GetValues(row)
                    result.Add(row)
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' The feedbacks in the order of their numbers, each with its detail and time rows, as
    ''' "CAUSALE operator year.number".
    ''' </summary>
    Friend Function Registrations() As List(Of String)
        Return Rows("SELECT F.CAUSALE, C.DIPENDENTE, C.ANNOBOLLA, C.NUMEROBOLLA FROM TDA_FEEDBACK F " &
                    "INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO C ON C.RIFPROGRESSIVO = F.PROGRESSIVO " &
                    "INNER JOIN TDA_DETTFEEDBACK_TEMPI T ON T.RIFPROGRESSIVO = F.PROGRESSIVO AND T.IDRIGA = @p0 " &
                    "ORDER BY F.PROGRESSIVO", 1).Select(Function(r) String.Format("{0} {1} {2}.{3}", r)).ToList()
    End Function

    ''' <summary>The cells of a grid's rows, as text, without the row for a new entry.</summary>
    Friend Function Grid(view As DataGridView, ParamArray columns As String()) As List(Of String())
        Return view.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) columns.Select(Function(c) Convert.ToString(r.Cells(c).Value)).ToArray()).ToList()
    End Function
End Module
