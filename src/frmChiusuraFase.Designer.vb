<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChiusuraFase
    Inherits WorkerForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only designer components live in components. The base class disposes the controls.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
        Me.lblTitleBar = New System.Windows.Forms.Label()
        Me.lblMessages = New System.Windows.Forms.Label()
        Me.txtBill = New System.Windows.Forms.TextBox()
        Me.lblBill = New System.Windows.Forms.Label()
        Me.lblInitialTime = New System.Windows.Forms.Label()
        Me.lblInitialDate = New System.Windows.Forms.Label()
        Me.lblInitialDateTime = New System.Windows.Forms.Label()
        Me.lblOperatorBadge = New System.Windows.Forms.Label()
        Me.lblOperatorDescription = New System.Windows.Forms.Label()
        Me.lblOperatorBadgeLabel = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblOrdProd = New System.Windows.Forms.Label()
        Me.lblOperazione = New System.Windows.Forms.Label()
        Me.lblCommessa = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBolla = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTitleBar
        '
        Me.lblTitleBar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblTitleBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitleBar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblTitleBar.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleBar.ForeColor = System.Drawing.Color.Black
        Me.lblTitleBar.Location = New System.Drawing.Point(2, 2)
        Me.lblTitleBar.Name = "lblTitleBar"
        Me.lblTitleBar.Size = New System.Drawing.Size(825, 31)
        Me.lblTitleBar.TabIndex = 3
        Me.lblTitleBar.Text = "CHIUSURA FASE"
        Me.lblTitleBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMessages
        '
        Me.lblMessages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessages.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessages.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessages.Location = New System.Drawing.Point(21, 369)
        Me.lblMessages.Name = "lblMessages"
        Me.lblMessages.Size = New System.Drawing.Size(540, 121)
        Me.lblMessages.TabIndex = 19
        '
        'txtBill
        '
        Me.txtBill.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBill.Location = New System.Drawing.Point(186, 96)
        Me.txtBill.MaxLength = 12
        Me.txtBill.Name = "txtBill"
        Me.txtBill.Size = New System.Drawing.Size(117, 33)
        Me.txtBill.TabIndex = 8
        Me.txtBill.TabStop = False
        Me.txtBill.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblBill
        '
        Me.lblBill.AutoSize = True
        Me.lblBill.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBill.Location = New System.Drawing.Point(16, 102)
        Me.lblBill.Name = "lblBill"
        Me.lblBill.Size = New System.Drawing.Size(76, 27)
        Me.lblBill.TabIndex = 7
        Me.lblBill.Text = "BOLLA"
        '
        'lblInitialTime
        '
        Me.lblInitialTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblInitialTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInitialTime.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitialTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInitialTime.Location = New System.Drawing.Point(427, 140)
        Me.lblInitialTime.Name = "lblInitialTime"
        Me.lblInitialTime.Size = New System.Drawing.Size(85, 33)
        Me.lblInitialTime.TabIndex = 6
        '
        'lblInitialDate
        '
        Me.lblInitialDate.BackColor = System.Drawing.SystemColors.Control
        Me.lblInitialDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInitialDate.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitialDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInitialDate.Location = New System.Drawing.Point(186, 140)
        Me.lblInitialDate.Name = "lblInitialDate"
        Me.lblInitialDate.Size = New System.Drawing.Size(235, 33)
        Me.lblInitialDate.TabIndex = 5
        '
        'lblInitialDateTime
        '
        Me.lblInitialDateTime.AutoSize = True
        Me.lblInitialDateTime.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitialDateTime.Location = New System.Drawing.Point(16, 141)
        Me.lblInitialDateTime.Name = "lblInitialDateTime"
        Me.lblInitialDateTime.Size = New System.Drawing.Size(164, 27)
        Me.lblInitialDateTime.TabIndex = 4
        Me.lblInitialDateTime.Text = "FINE ATTIVITA'"
        '
        'lblOperatorBadge
        '
        Me.lblOperatorBadge.BackColor = System.Drawing.Color.LightGreen
        Me.lblOperatorBadge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperatorBadge.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorBadge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperatorBadge.Location = New System.Drawing.Point(186, 50)
        Me.lblOperatorBadge.Name = "lblOperatorBadge"
        Me.lblOperatorBadge.Size = New System.Drawing.Size(117, 33)
        Me.lblOperatorBadge.TabIndex = 5
        '
        'lblOperatorDescription
        '
        Me.lblOperatorDescription.BackColor = System.Drawing.Color.LightGreen
        Me.lblOperatorDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperatorDescription.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperatorDescription.Location = New System.Drawing.Point(309, 50)
        Me.lblOperatorDescription.Name = "lblOperatorDescription"
        Me.lblOperatorDescription.Size = New System.Drawing.Size(509, 33)
        Me.lblOperatorDescription.TabIndex = 6
        '
        'lblOperatorBadgeLabel
        '
        Me.lblOperatorBadgeLabel.AutoSize = True
        Me.lblOperatorBadgeLabel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorBadgeLabel.Location = New System.Drawing.Point(16, 50)
        Me.lblOperatorBadgeLabel.Name = "lblOperatorBadgeLabel"
        Me.lblOperatorBadgeLabel.Size = New System.Drawing.Size(134, 27)
        Me.lblOperatorBadgeLabel.TabIndex = 4
        Me.lblOperatorBadgeLabel.Text = "OPERATORE"
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(581, 369)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(237, 57)
        Me.btnOK.TabIndex = 1
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "OK (F10)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(581, 433)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(237, 57)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "ANNULLA (F11)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblOrdProd
        '
        Me.lblOrdProd.BackColor = System.Drawing.SystemColors.Control
        Me.lblOrdProd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOrdProd.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrdProd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrdProd.Location = New System.Drawing.Point(186, 282)
        Me.lblOrdProd.Name = "lblOrdProd"
        Me.lblOrdProd.Size = New System.Drawing.Size(632, 66)
        Me.lblOrdProd.TabIndex = 48
        '
        'lblOperazione
        '
        Me.lblOperazione.BackColor = System.Drawing.Color.LightGreen
        Me.lblOperazione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperazione.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperazione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperazione.Location = New System.Drawing.Point(186, 230)
        Me.lblOperazione.Name = "lblOperazione"
        Me.lblOperazione.Size = New System.Drawing.Size(632, 33)
        Me.lblOperazione.TabIndex = 47
        '
        'lblCommessa
        '
        Me.lblCommessa.BackColor = System.Drawing.Color.LightGreen
        Me.lblCommessa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCommessa.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommessa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCommessa.Location = New System.Drawing.Point(186, 183)
        Me.lblCommessa.Name = "lblCommessa"
        Me.lblCommessa.Size = New System.Drawing.Size(632, 33)
        Me.lblCommessa.TabIndex = 46
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 293)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 27)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "ORD. PROD."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 231)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 27)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "OPERAZIONE"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 188)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 27)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "COMMESSA"
        '
        'lblBolla
        '
        Me.lblBolla.BackColor = System.Drawing.SystemColors.Control
        Me.lblBolla.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBolla.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBolla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBolla.Location = New System.Drawing.Point(309, 96)
        Me.lblBolla.Name = "lblBolla"
        Me.lblBolla.Size = New System.Drawing.Size(203, 33)
        Me.lblBolla.TabIndex = 49
        Me.lblBolla.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmChiusuraFase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 504)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblBolla)
        Me.Controls.Add(Me.lblOrdProd)
        Me.Controls.Add(Me.lblOperazione)
        Me.Controls.Add(Me.lblCommessa)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblMessages)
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
        Me.Controls.Add(Me.lblTitleBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = Global.My.Resources.GlobalResources.program_icon
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChiusuraFase"
        Me.Text = "CHIUSURA FASE"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitleBar As System.Windows.Forms.Label
    Friend WithEvents lblMessages As System.Windows.Forms.Label
    ''' <summary>
    ''' MaxLength 12 leaves at most 8 digits for the number after the 4-digit year. Eight digits
    ''' stay within Int32 range.
    ''' </summary>
    Friend WithEvents txtBill As System.Windows.Forms.TextBox
    Friend WithEvents lblBill As System.Windows.Forms.Label
    Friend WithEvents lblInitialTime As System.Windows.Forms.Label
    Friend WithEvents lblInitialDate As System.Windows.Forms.Label
    Friend WithEvents lblInitialDateTime As System.Windows.Forms.Label
    Friend WithEvents lblOperatorBadge As System.Windows.Forms.Label
    Friend WithEvents lblOperatorDescription As System.Windows.Forms.Label
    Friend WithEvents lblOperatorBadgeLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The buttons are not tab stops, so focus stays in the ticket box. F10 and F11 reach the form
    ''' through KeyPreview.
    ''' </summary>
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblOrdProd As System.Windows.Forms.Label
    Friend WithEvents lblOperazione As System.Windows.Forms.Label
    Friend WithEvents lblCommessa As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBolla As System.Windows.Forms.Label
End Class
