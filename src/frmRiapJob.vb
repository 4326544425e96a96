''' <summary>
''' Shows the operator and closing date read by LeggiDatiChiusuraFase for the given _annoBolla and
''' _numeroBolla, then closes after setting RiapriFase: True for OK or F10, False for Annulla or
''' F11.
''' </summary>
Public Class frmRiapJob
    Public ApriFase As Boolean
    ''' <summary>
    ''' Set only by the constructor and read when the form loads.
    ''' </summary>
    Dim _annoBolla As Integer
    Dim _numeroBolla As Integer

    Public Sub New(ByVal annoBolla As Integer, ByVal numeroBolla As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _annoBolla = annoBolla
        _numeroBolla = numeroBolla
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        OnOK()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        OnCancel()
    End Sub

    Private Sub OnOK()
        RiapriFase = True
        Me.Close()
    End Sub

    Private Sub OnCancel()
        RiapriFase = False
        Me.Close()
    End Sub

    Private Sub frmRiapJob_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Marks the key as consumed up front, so only F10 and F11 are swallowed.
        e.Handled = True
        e.SuppressKeyPress = True

        Select Case e.KeyCode
            Case Keys.F10
                OnOK()

            Case Keys.F11
                OnCancel()

            Case Else
                ' Other keys get their handled flags reset so they reach the controls as normal.
                e.Handled = False
                e.SuppressKeyPress = False
        End Select
    End Sub

    Private Sub frmRiapJob_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Operat As String = ""
        Dim DataC As String = ""

        ' Operat and DataC start empty, so the labels stay blank unless this call fills them.
        LeggiDatiChiusuraFase(_annoBolla, _numeroBolla, Operat, DataC)

        lblOperat.Text = Operat
        lblDataChiusura.Text = DataC
    End Sub
End Class
