<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBeginJob
    Inherits WorkerForm

    'La procedura Dispose esegue la pulitura finale dopo la rimozione del modulo dall'elenco di moduli attivi.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblOperatorDescription = New System.Windows.Forms.Label()
        Me.lblOperatorBadgeLabel = New System.Windows.Forms.Label()
        Me.lblOperatorBadge = New System.Windows.Forms.Label()
        Me.lblInitialDate = New System.Windows.Forms.Label()
        Me.lblInitialDateTime = New System.Windows.Forms.Label()
        Me.lblInitialTime = New System.Windows.Forms.Label()
        Me.lblBill = New System.Windows.Forms.Label()
        Me.txtBill = New System.Windows.Forms.TextBox()
        Me.lblOrderLabel = New System.Windows.Forms.Label()
        Me.lblOrder = New System.Windows.Forms.Label()
        Me.lblMessages = New System.Windows.Forms.Label()
        Me.lblTitleBar = New System.Windows.Forms.Label()
        Me.picBarCode = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCommessa = New System.Windows.Forms.Label()
        Me.lblOperazione = New System.Windows.Forms.Label()
        Me.lblOrdProd = New System.Windows.Forms.Label()
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(587, 446)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(237, 57)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "ANNULLA (F11)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(587, 382)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(237, 57)
        Me.btnOK.TabIndex = 17
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "OK (F10)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblOperatorDescription
        '
        Me.lblOperatorDescription.BackColor = System.Drawing.Color.LightGreen
        Me.lblOperatorDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperatorDescription.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperatorDescription.Location = New System.Drawing.Point(292, 49)
        Me.lblOperatorDescription.Name = "lblOperatorDescription"
        Me.lblOperatorDescription.Size = New System.Drawing.Size(536, 33)
        Me.lblOperatorDescription.TabIndex = 2
        '
        'lblOperatorBadgeLabel
        '
        Me.lblOperatorBadgeLabel.AutoSize = True
        Me.lblOperatorBadgeLabel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorBadgeLabel.Location = New System.Drawing.Point(14, 48)
        Me.lblOperatorBadgeLabel.Name = "lblOperatorBadgeLabel"
        Me.lblOperatorBadgeLabel.Size = New System.Drawing.Size(134, 27)
        Me.lblOperatorBadgeLabel.TabIndex = 5
        Me.lblOperatorBadgeLabel.Text = "OPERATORE"
        '
        'lblOperatorBadge
        '
        Me.lblOperatorBadge.BackColor = System.Drawing.Color.LightGreen
        Me.lblOperatorBadge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperatorBadge.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorBadge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperatorBadge.Location = New System.Drawing.Point(164, 48)
        Me.lblOperatorBadge.Name = "lblOperatorBadge"
        Me.lblOperatorBadge.Size = New System.Drawing.Size(103, 33)
        Me.lblOperatorBadge.TabIndex = 1
        '
        'lblInitialDate
        '
        Me.lblInitialDate.BackColor = System.Drawing.SystemColors.Control
        Me.lblInitialDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInitialDate.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitialDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInitialDate.Location = New System.Drawing.Point(164, 93)
        Me.lblInitialDate.Name = "lblInitialDate"
        Me.lblInitialDate.Size = New System.Drawing.Size(276, 33)
        Me.lblInitialDate.TabIndex = 4
        '
        'lblInitialDateTime
        '
        Me.lblInitialDateTime.AutoSize = True
        Me.lblInitialDateTime.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitialDateTime.Location = New System.Drawing.Point(14, 92)
        Me.lblInitialDateTime.Name = "lblInitialDateTime"
        Me.lblInitialDateTime.Size = New System.Drawing.Size(79, 27)
        Me.lblInitialDateTime.TabIndex = 3
        Me.lblInitialDateTime.Text = "INIZIO"
        '
        'lblInitialTime
        '
        Me.lblInitialTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblInitialTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInitialTime.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitialTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInitialTime.Location = New System.Drawing.Point(446, 93)
        Me.lblInitialTime.Name = "lblInitialTime"
        Me.lblInitialTime.Size = New System.Drawing.Size(103, 33)
        Me.lblInitialTime.TabIndex = 5
        '
        'lblBill
        '
        Me.lblBill.AutoSize = True
        Me.lblBill.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBill.Location = New System.Drawing.Point(14, 155)
        Me.lblBill.Name = "lblBill"
        Me.lblBill.Size = New System.Drawing.Size(76, 27)
        Me.lblBill.TabIndex = 6
        Me.lblBill.Text = "BOLLA"
        '
        'txtBill
        '
        Me.txtBill.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBill.Location = New System.Drawing.Point(164, 156)
        Me.txtBill.MaxLength = 12
        Me.txtBill.Name = "txtBill"
        Me.txtBill.Size = New System.Drawing.Size(132, 33)
        Me.txtBill.TabIndex = 0
        Me.txtBill.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblOrderLabel
        '
        Me.lblOrderLabel.AutoSize = True
        Me.lblOrderLabel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderLabel.Location = New System.Drawing.Point(348, 159)
        Me.lblOrderLabel.Name = "lblOrderLabel"
        Me.lblOrderLabel.Size = New System.Drawing.Size(92, 27)
        Me.lblOrderLabel.TabIndex = 8
        Me.lblOrderLabel.Text = "ORDINE"
        '
        'lblOrder
        '
        Me.lblOrder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOrder.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrder.Location = New System.Drawing.Point(446, 156)
        Me.lblOrder.Name = "lblOrder"
        Me.lblOrder.Size = New System.Drawing.Size(382, 33)
        Me.lblOrder.TabIndex = 9
        '
        'lblMessages
        '
        Me.lblMessages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessages.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessages.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessages.Location = New System.Drawing.Point(19, 382)
        Me.lblMessages.Name = "lblMessages"
        Me.lblMessages.Size = New System.Drawing.Size(540, 121)
        Me.lblMessages.TabIndex = 16
        '
        'lblTitleBar
        '
        Me.lblTitleBar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblTitleBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitleBar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblTitleBar.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleBar.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitleBar.Location = New System.Drawing.Point(2, 2)
        Me.lblTitleBar.Name = "lblTitleBar"
        Me.lblTitleBar.Size = New System.Drawing.Size(825, 31)
        Me.lblTitleBar.TabIndex = 29
        Me.lblTitleBar.Text = "INIZIO LAVORO"
        Me.lblTitleBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picBarCode
        '
        Me.picBarCode.Image = CType(Global.My.Resources.GlobalResources.Barcode2, System.Drawing.Image)
        Me.picBarCode.Location = New System.Drawing.Point(302, 149)
        Me.picBarCode.Name = "picBarCode"
        Me.picBarCode.Size = New System.Drawing.Size(48, 48)
        Me.picBarCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBarCode.TabIndex = 36
        Me.picBarCode.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 218)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 27)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "COMMESSA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 261)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 27)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "OPERAZIONE"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 301)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 27)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "ORD. PROD."
        '
        'lblCommessa
        '
        Me.lblCommessa.BackColor = System.Drawing.Color.LightGreen
        Me.lblCommessa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCommessa.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommessa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCommessa.Location = New System.Drawing.Point(164, 213)
        Me.lblCommessa.Name = "lblCommessa"
        Me.lblCommessa.Size = New System.Drawing.Size(663, 33)
        Me.lblCommessa.TabIndex = 40
        '
        'lblOperazione
        '
        Me.lblOperazione.BackColor = System.Drawing.Color.LightGreen
        Me.lblOperazione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperazione.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperazione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperazione.Location = New System.Drawing.Point(164, 260)
        Me.lblOperazione.Name = "lblOperazione"
        Me.lblOperazione.Size = New System.Drawing.Size(663, 33)
        Me.lblOperazione.TabIndex = 41
        '
        'lblOrdProd
        '
        Me.lblOrdProd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOrdProd.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrdProd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrdProd.Location = New System.Drawing.Point(164, 301)
        Me.lblOrdProd.Name = "lblOrdProd"
        Me.lblOrdProd.Size = New System.Drawing.Size(663, 66)
        Me.lblOrdProd.TabIndex = 42
        '
        'frmBeginJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(836, 509)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblOrdProd)
        Me.Controls.Add(Me.lblOperazione)
        Me.Controls.Add(Me.lblCommessa)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picBarCode)
        Me.Controls.Add(Me.lblTitleBar)
        Me.Controls.Add(Me.lblMessages)
        Me.Controls.Add(Me.lblOrder)
        Me.Controls.Add(Me.lblOrderLabel)
        Me.Controls.Add(Me.txtBill)
        Me.Controls.Add(Me.lblBill)
        Me.Controls.Add(Me.lblInitialTime)
        Me.Controls.Add(Me.lblInitialDate)
        Me.Controls.Add(Me.lblInitialDateTime)
        Me.Controls.Add(Me.lblOperatorBadge)
        Me.Controls.Add(Me.lblOperatorDescription)
        Me.Controls.Add(Me.lblOperatorBadgeLabel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = Global.My.Resources.GlobalResources.program_icon
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBeginJob"
        Me.Text = "INIZIO LAVORO"
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblOperatorDescription As System.Windows.Forms.Label
    Friend WithEvents lblOperatorBadgeLabel As System.Windows.Forms.Label
    Friend WithEvents lblOperatorBadge As System.Windows.Forms.Label
    Friend WithEvents lblInitialDate As System.Windows.Forms.Label
    Friend WithEvents lblInitialDateTime As System.Windows.Forms.Label
    Friend WithEvents lblInitialTime As System.Windows.Forms.Label
    Friend WithEvents lblBill As System.Windows.Forms.Label
    Friend WithEvents txtBill As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderLabel As System.Windows.Forms.Label
    Friend WithEvents lblOrder As System.Windows.Forms.Label
    Friend WithEvents lblMessages As System.Windows.Forms.Label
    Friend WithEvents lblTitleBar As System.Windows.Forms.Label
    Friend WithEvents picBarCode As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCommessa As System.Windows.Forms.Label
    Friend WithEvents lblOperazione As System.Windows.Forms.Label
    Friend WithEvents lblOrdProd As System.Windows.Forms.Label
End Class
