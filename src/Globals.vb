' Validates work on slips against the feedback tables in SQL Server: whether a slip's phase may be
' closed, and whether the current operator may start or end work. ValidaChiusuraFase combines the
' other routines: it reads the slip's status from a view, asks BollaChiusa whether the slip counts
' as closed, and then builds its message from LeggiDatiChiusuraFase or LeggiDatiInizioFase. Every
' query orders feedback by PROGRESSIVO descending and keeps the first row, so the newest matching
' feedback decides. Each routine opens and closes its own connection from
' Settings.ConnectionString. The string-returning validators give an empty string when the action
' is allowed and a message otherwise.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Friend Module Globali
    Friend RiapriFase As Boolean = True
    Friend NoteLavorazione As String = ""

    Public Function ValidaFormatoBolla(ByVal codiceBolla As String) As Boolean
        ' IsNumeric rejects Nothing and non-numeric text before Length is read, so a null code
        ' returns False instead of throwing. Any numeric text of at least five characters passes:
        ' "12345" gives True and "1234" gives False.
        If Not IsNumeric(codiceBolla) Then
            Return False
        Else
            Return (codiceBolla.Length >= 5)
        End If
    End Function


    ''' <summary>
    ''' Decides whether a slip counts as closed by combining statoOperazione, which
    ''' ValidaChiusuraFase reads from the view, with the slip's newest feedback carrying the
    ''' RIAP_CAU or CHIUSURA_CAU causal.
    ''' </summary>
    Public Function BollaChiusa(annoBolla As Integer, numeroBolla As Long, statoOperazione As Integer) As Boolean
        Dim risultato As Boolean
        Dim Causale As String = ""
        Dim cnt As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing

        cnt = New SqlConnection(Settings.ConnectionString)
        cnt.Open()

        ' The two codes are held as strings, and the same values go into the query and into the
        ' comparisons with Causale below, so both sides must stay in the same textual form.
        Dim strCausaleApertura As String = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "RIAP_CAU", -1)
        Dim strCausaleChiusura As String = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "CHIUSURA_CAU", -1)

        ' Only the newest feedback on this slip with one of the two causals counts, and feedback
        ' with STATO 4 is skipped; any earlier reopen and close pairs have no effect on the
        ' result.
        Dim SQLCommand As String = "SELECT TOP 1 F.CAUSALE FROM TDA_FEEDBACK F " & _
            "INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO C ON F.PROGRESSIVO=C.RIFPROGRESSIVO " & _
            "WHERE C.ANNOBOLLA=@ANNOBOLLA AND C.NUMEROBOLLA=@NUMEROBOLLA " & _
            "AND F.CAUSALE IN (@CAUSALEAPERTURA,@CAUSALECHIUSURA) AND F.STATO <> 4 " & _
            "ORDER BY PROGRESSIVO DESC"

        cmd = New SqlCommand(SQLCommand, cnt)
        cmd.Parameters.Add("AnnoBolla", SqlDbType.Decimal, 10, "ANNOBOLLA").Value = annoBolla
        cmd.Parameters.Add("NumeroBolla", SqlDbType.Decimal, 5, "NUMEROBOLLA").Value = numeroBolla
        cmd.Parameters.Add("CausaleApertura", SqlDbType.Decimal, 5, "CAUSALEAPERTURA").Value = strCausaleApertura
        cmd.Parameters.Add("CausaleChiusura", SqlDbType.Decimal, 5, "CAUSALECHIUSURA").Value = strCausaleChiusura

        Dim dr As SqlDataReader = cmd.ExecuteReader()
        ' When no feedback matches, Causale stays empty and the decision goes to the fallback
        ' branch below.
        If dr.Read() Then
            Causale = dr.Item("Causale")
        End If

        dr.Close()

        cmd = Nothing
        dr = Nothing

        ' Traced cases with a feedback found: status 2 with newest CHIUSURA_CAU gives True, and
        ' status 2 with newest RIAP_CAU gives False. Any other status gives True with newest
        ' CHIUSURA_CAU and False with newest RIAP_CAU.
        If Causale <> "" Then
            'finora la bolla era chiusa, ora nello SFC la bolla è aperta ed il nuovo stato non è l'apertura
            If (statoOperazione = 2 And Not Causale = strCausaleApertura) Then
                risultato = True
            ElseIf (Not statoOperazione = 2) And Causale = strCausaleChiusura Then
                risultato = True
            Else
                risultato = False
            End If

        Else
            ' With no reopen or close feedback at all, the status alone decides: 2 returns True
            ' and any other value returns False.
            risultato = (statoOperazione = 2)
        End If

        cnt.Close()

        Return risultato
    End Function

    ''' <summary>
    ''' Looks for an employee whose latest feedback on this slip has CAUSALE 1, and returns that
    ''' employee's name and the date of their latest timed feedback ("non disponibile" when they
    ''' have none). When there is no such employee, both outputs are empty strings, and
    ''' ValidaChiusuraFase reads an empty operator as "nothing in progress".
    ''' </summary>
    Public Sub LeggiDatiInizioFase(ByVal annoBolla As Integer, ByVal numeroBolla As Integer, ByRef operatore As String, ByRef dataInizio As String)
        Dim cnt As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim dr As SqlDataReader = Nothing
        Dim sql As String
        Dim dt As Date
        Dim causaleAvvio As Integer = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "ILAV_CAU", -1)

        cnt = New SqlConnection(Settings.ConnectionString)

        cnt.Open()

        ' Both subqueries are correlated on D.CODICE and reuse @ANNOBOLLA and @NUMEROBOLLA, so
        ' each parameter is added once but used twice. The outer TOP 1 has no ORDER BY, so when
        ' several employees qualify only one of them is reported.
        sql = "SELECT TOP 1 CODICE, (COGNOME + ' ' + NOME) as DESDIPENDENTE , " & _
                        "(SELECT TOP 1 DATARILEVAMENTO FROM TDA_FEEDBACK INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO ON TDA_FEEDBACK.PROGRESSIVO=TDA_DETTFEEDBACK_CONSUNTIVO.RIFPROGRESSIVO INNER JOIN TDA_DETTFEEDBACK_TEMPI ON TDA_FEEDBACK.PROGRESSIVO=TDA_DETTFEEDBACK_TEMPI.RIFPROGRESSIVO " & _
                        "WHERE TDA_DETTFEEDBACK_CONSUNTIVO.DIPENDENTE = D.CODICE " & _
                        "AND TDA_DETTFEEDBACK_CONSUNTIVO.ANNOBOLLA=@ANNOBOLLA" & _
                        " AND TDA_DETTFEEDBACK_CONSUNTIVO.NUMEROBOLLA =@NUMEROBOLLA" & _
                        " ORDER BY TDA_FEEDBACK.PROGRESSIVO DESC) AS DATAINIZIO FROM TABELLADIPENDENTI D " & _
                        "WHERE (SELECT TOP 1 CAUSALE FROM TDA_FEEDBACK INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO ON TDA_FEEDBACK.PROGRESSIVO=TDA_DETTFEEDBACK_CONSUNTIVO.RIFPROGRESSIVO " & _
                        "WHERE TDA_DETTFEEDBACK_CONSUNTIVO.DIPENDENTE = D.CODICE " & _
                        "AND TDA_DETTFEEDBACK_CONSUNTIVO.ANNOBOLLA=@ANNOBOLLA" & _
                        " AND TDA_DETTFEEDBACK_CONSUNTIVO.NUMEROBOLLA =@NUMEROBOLLA" & _
                        " ORDER BY TDA_FEEDBACK.PROGRESSIVO DESC) = 1"

        cmd = New SqlCommand(sql, cnt)
        cmd.Parameters.Add("@ANNOBOLLA", SqlDbType.Int).Value = annoBolla
        cmd.Parameters.Add("@NUMEROBOLLA", SqlDbType.Int).Value = numeroBolla
        dr = cmd.ExecuteReader()

        If dr.Read() Then
            operatore = dr.Item("DESDIPENDENTE")
            ' A start with no TDA_DETTFEEDBACK_TEMPI row has no date.
            If IsDBNull(dr.Item("DATAINIZIO")) Then
                dataInizio = "non disponibile"
            Else
                dt = dr.Item("DATAINIZIO")
                ' Date and time are formatted with the machine's regional short patterns and
                ' joined by a space, the same shape that LeggiDatiChiusuraFase produces.
                dataInizio = FormatDateTime(dt, DateFormat.ShortDate) & " " & FormatDateTime(dt, DateFormat.ShortTime)
            End If
        Else
            operatore = ""
            dataInizio = ""
        End If

        dr.Close()
        cnt.Close()

        dr = Nothing
        cmd = Nothing
        cnt = Nothing
    End Sub
    ''' <summary>
    ''' Reports who closed the slip and when, using the newest feedback with the CHIUSURA_CAU causal
    ''' and taking its DATAMODIFICA as the closing time. Unlike LeggiDatiInizioFase, a missing
    ''' record gives "non disponibile" in both outputs rather than empty strings. ValidaChiusuraFase
    ''' calls this only after BollaChiusa returned True, and puts both values straight into its
    ''' message.
    ''' </summary>
    Public Sub LeggiDatiChiusuraFase(ByVal annoBolla As Integer, ByVal numeroBolla As Integer, ByRef operatore As String, ByRef dataChiusura As String)
        Dim cnt As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim dr As SqlDataReader = Nothing
        Dim sql As String
        Dim dt As Date
        Dim causaleChiusura As Integer = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "CHIUSURA_CAU", -1)

        cnt = New SqlConnection(Settings.ConnectionString)

        cnt.Open()

        ' The inner join to TABELLADIPENDENTI drops a close whose employee has no row there, so
        ' such a close also comes back as "non disponibile".
        sql = "SELECT TOP 1 C.DIPENDENTE, D.COGNOME + ' ' + D.NOME AS DESDIPENDENTE, F.DATAMODIFICA AS DATACHIUSURA, F.STATO, F.CAUSALE " & _
                "FROM TDA_FEEDBACK F " & _
                "INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO C ON F.PROGRESSIVO=C.RIFPROGRESSIVO " & _
                "INNER JOIN TABELLADIPENDENTI D ON C.DIPENDENTE=D.CODICE " & _
                "WHERE F.CAUSALE =@CAUSALE" & _
                " AND C.ANNOBOLLA =@ANNOBOLLA" & _
                " AND C.NUMEROBOLLA =@NUMEROBOLLA" & _
                " ORDER BY F.PROGRESSIVO DESC"

        cmd = New SqlCommand(sql, cnt)
        cmd.Parameters.Add("@CAUSALE", SqlDbType.Int).Value = causaleChiusura
        cmd.Parameters.Add("@ANNOBOLLA", SqlDbType.Int).Value = annoBolla
        cmd.Parameters.Add("@NUMEROBOLLA", SqlDbType.Int).Value = numeroBolla
        dr = cmd.ExecuteReader()

        If dr.Read() Then
            operatore = dr.Item("DESDIPENDENTE")
            dt = dr.Item("DATACHIUSURA")
            dataChiusura = FormatDateTime(dt, DateFormat.ShortDate) & " " & FormatDateTime(dt, DateFormat.ShortTime)
        Else
            operatore = "non disponibile"
            dataChiusura = "non disponibile"
        End If

        dr.Close()
        cnt.Close()

        dr = Nothing
        cmd = Nothing
        cnt = Nothing
    End Sub

    ''' <summary>
    ''' Returns an empty string when the slip exists, does not count as closed and has no employee
    ''' whose newest feedback is a start; otherwise returns the message explaining the refusal.
    ''' </summary>
    Public Function ValidaChiusuraFase(ByVal annoBolla As Integer, ByVal numeroBolla As Integer) As String
        Dim cnt As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim chiusa As Boolean
        Dim dataChiusura As String = ""
        Dim dr As SqlDataReader
        Dim operatoreChiusura As String = ""
        Dim retMessage As String
        Dim statoOperazione As Integer

        cnt = New SqlConnection(Settings.ConnectionString)
        cnt.Open()
        ' The view supplies StatoOperazione, which BollaChiusa needs; only the first row for the
        ' slip is read.
        cmd = New SqlCommand("SELECT * FROM GARROTIX_VISTABOLLELAVORAZIONE WHERE ANNOBOLLA=@ANNOBOLLA AND NUMEROBOLLA=@NUMEROBOLLA", cnt)
        cmd.Parameters.Add("@ANNOBOLLA", SqlDbType.SmallInt, 2, "ANNOBOLLA").Value = annoBolla
        cmd.Parameters.Add("@NUMEROBOLLA", SqlDbType.Int, 4, "NUMEROBOLLA").Value = numeroBolla

        dr = cmd.ExecuteReader()
        If dr.Read() Then
            statoOperazione = dr.Item("StatoOperazione")
            ' BollaChiusa and the two reading routines open their own connections, so they run
            ' while this reader is still open on cnt without sharing that connection.
            chiusa = BollaChiusa(annoBolla, numeroBolla, statoOperazione)
            If chiusa Then
                LeggiDatiChiusuraFase(annoBolla, numeroBolla, operatoreChiusura, dataChiusura)
                retMessage = String.Format("LA FASE E' GIA' CHIUSA [{0}.{1}]. Operatore: {2}; Data: {3}", annoBolla, numeroBolla, _
                                                                    operatoreChiusura, dataChiusura)
            Else
                LeggiDatiInizioFase(annoBolla, numeroBolla, operatoreChiusura, dataChiusura)
                ' An empty operator from LeggiDatiInizioFase means no employee has a start as
                ' newest feedback on this slip, so closing is allowed.
                If operatoreChiusura = "" Then
                    retMessage = ""
                Else
                    retMessage = String.Format("ATTIVITA' IN CORSO PER LA FASE [{0}.{1}], CHIUSURA NON CONSENTITA. Operatore: {2} Data: {3}", _
                                                                        annoBolla, numeroBolla, operatoreChiusura, dataChiusura)
                End If
            End If
        Else
            ' The two numbers are joined with a dot, so 21 and 345 give "BOLLA [21.345]
            ' INESISTENTE".
            retMessage = String.Format("BOLLA [{0}] INESISTENTE", annoBolla & "." & numeroBolla)
            dr.Close()
        End If

        dr.Close()

        dr = Nothing
        cmd = Nothing

        cnt.Close()
        cnt = Nothing

        Return retMessage
    End Function


    ''' <summary>
    ''' Lets the current operator start new work only if they have no start or end feedback at all,
    ''' or if their newest one, on any slip, carries the FLAV_CAU end causal; otherwise returns the
    ''' warning text.
    ''' </summary>
    Public Function ValidaInizioLavoro() As String
        Dim cnt As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim dr As SqlDataReader = Nothing

        cnt = New SqlConnection(Settings.ConnectionString)
        cnt.Open()

        Dim cInizioLavoro As String = vbNullString
        Dim cFineLavoro As String = vbNullString

        cInizioLavoro = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "ILAV_CAU", -1)
        cFineLavoro = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "FLAV_CAU", -1)

        cmd = New SqlCommand("SELECT TOP 1 T.CAUSALE, C.DIPENDENTE FROM TDA_FEEDBACK T " & _
                                "INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO C ON T.PROGRESSIVO=C.RIFPROGRESSIVO " & _
                                "WHERE C.DIPENDENTE=@DIPENDENTE " & _
                                "AND T.CAUSALE IN (@CAUSALEINIZIO,@CAUSALEFINE) " & _
                                "ORDER BY T.PROGRESSIVO DESC", cnt)

        cmd.Parameters.Add("@CAUSALEINIZIO", SqlDbType.Decimal).Value = cInizioLavoro
        cmd.Parameters.Add("@CAUSALEFINE", SqlDbType.Decimal).Value = cFineLavoro
        ' CurrentOperator returns Nothing when no operator was stored, and reading Code would then
        ' throw, so an operator must be set before calling this.
        cmd.Parameters.Add("@DIPENDENTE", SqlDbType.Int, 2).Value = GenericCache.CurrentOperator.Code

        dr = cmd.ExecuteReader()
        Dim dipFineLavoro As Boolean
        ' Having no start or end feedback yet counts as finished, so a new operator is free to
        ' start.
        If Not dr.Read() Then
            dipFineLavoro = True
        Else
            dipFineLavoro = (dr.Item("CAUSALE") = cFineLavoro)
        End If

        dr.Close()

        dr = Nothing
        cmd = Nothing

        cnt.Close()
        cnt = Nothing

        If dipFineLavoro Then
            Return ""
        Else
            Return "ATTENZIONE: L'OPERATORE CORRENTE HA GIA' UNA ATTIVITA' IN CARICO. CHIUDERE L'ATTIVITA' IN CORSO PRIMA DI INIZIARE UN NUOVO LAVORO"
        End If

    End Function


    ''' <summary>
    ''' Finds the current operator's newest start or end feedback across all slips and returns its
    ''' slip through the ByRef arguments. The empty result means that feedback is an ILAV_CAU start,
    ''' so there is open work to end.
    ''' </summary>
    Public Function ValidaFineLavoro(ByRef annoBolla As Integer, ByRef numeroBolla As Integer) As String
        Dim cnt As SqlConnection = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim dr As SqlDataReader = Nothing

        cnt = New SqlConnection(Settings.ConnectionString)
        cnt.Open()

        Dim cInizioLavoro As String = vbNullString
        Dim cFineLavoro As String = vbNullString

        cInizioLavoro = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "ILAV_CAU", -1)
        cFineLavoro = Parameters.GetINTParameterValue(Settings.ParametersGroupName, "FLAV_CAU", -1)

        cmd = New SqlCommand("SELECT TOP 1 T.CAUSALE, C.DIPENDENTE, C.ANNOBOLLA, C.NUMEROBOLLA FROM TDA_FEEDBACK T " & _
                                "INNER JOIN TDA_DETTFEEDBACK_CONSUNTIVO C ON T.PROGRESSIVO=C.RIFPROGRESSIVO " & _
                                "WHERE C.DIPENDENTE=@DIPENDENTE " & _
                                "AND T.CAUSALE IN (@CAUSALEINIZIO,@CAUSALEFINE) " & _
                                "ORDER BY T.PROGRESSIVO DESC", cnt)

        cmd.Parameters.Add("@CAUSALEINIZIO", SqlDbType.Decimal).Value = cInizioLavoro
        cmd.Parameters.Add("@CAUSALEFINE", SqlDbType.Decimal).Value = cFineLavoro
        cmd.Parameters.Add("@DIPENDENTE", SqlDbType.SmallInt, 2).Value = GenericCache.CurrentOperator.Code

        ' CloseConnection makes dr.Close also close cnt; the later cnt.Close then meets a
        ' connection that is already closed, which SqlConnection accepts.
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Dim dipInizioLavoro As Boolean = False

        If dr.Read() Then
            dipInizioLavoro = (dr.Item("CAUSALE") = cInizioLavoro)
            ' The slip numbers are filled in even when the newest feedback is an end, so callers
            ' must check the returned message before using them.
            annoBolla = dr.Item("ANNOBOLLA")
            numeroBolla = dr.Item("NUMEROBOLLA")
        Else
            ' With no start or end feedback at all, both numbers come back as 0 and the refusal
            ' message is returned.
            annoBolla = 0
            numeroBolla = 0
            dipInizioLavoro = False
        End If

        dr.Close()

        dr = Nothing
        cmd = Nothing

        cnt.Close()
        cnt = Nothing

        If dipInizioLavoro Then         'se dipendente ESISTE UNA ATTIVITA' APERTA
            Return ""
        Else
            Return "NESSUNA ATTIVITA' APERTA DALL'OPERATORE CORRENTE"
        End If

    End Function


End Module


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class GlobalResources

        ''' <summary>
        ''' Created on the first access to ResourceManager and reused after that.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Stays Nothing unless Culture is set; lookups then use the thread's CurrentUICulture.
        ''' </summary>
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The base name must match the resource embedded in this assembly, or every
                    ' lookup below fails at run time.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GlobalResources", GetType(GlobalResources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property APPLICATION_TITLE() As String
            Get
                Return ResourceManager.GetString("APPLICATION_TITLE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property Barcode2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Barcode2", resourceCulture)
                ' GetObject returns Nothing for an unknown name, so these image and icon
                ' properties then return Nothing rather than throwing.
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property data() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("data", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property NextImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NextImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property PreviousImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PreviousImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend Shared ReadOnly Property program_icon() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("program_icon", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property
    End Class
End Namespace
