<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQueryOrder
    Inherits WorkerForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblTitleBar = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.dgv = New System.Windows.Forms.DataGridView
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataOra = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TipoReg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Operatore = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Causale = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NoteLav = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblMessages = New System.Windows.Forms.Label
        Me.picBarCode = New System.Windows.Forms.PictureBox
        Me.lblOrder = New System.Windows.Forms.Label
        Me.lblOrderLabel = New System.Windows.Forms.Label
        Me.txtBill = New System.Windows.Forms.TextBox
        Me.lblBill = New System.Windows.Forms.Label
        Me.lblCommessa = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblOperaz = New System.Windows.Forms.Label
        Me.lblBolla = New System.Windows.Forms.Label
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitleBar
        '
        Me.lblTitleBar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblTitleBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitleBar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblTitleBar.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleBar.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitleBar.Location = New System.Drawing.Point(2, 2)
        Me.lblTitleBar.Name = "lblTitleBar"
        Me.lblTitleBar.Size = New System.Drawing.Size(826, 31)
        Me.lblTitleBar.TabIndex = 29
        Me.lblTitleBar.Text = "INTERROGAZIONE PER BOLLA"
        Me.lblTitleBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(581, 477)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(237, 57)
        Me.btnCancel.TabIndex = 49
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "ANNULLA (F11)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgv.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgv.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.DataOra, Me.TipoReg, Me.Operatore, Me.Causale, Me.NoteLav})
        Me.dgv.Location = New System.Drawing.Point(21, 217)
        Me.dgv.MultiSelect = False
        Me.dgv.Name = "dgv"
        Me.dgv.ReadOnly = True
        Me.dgv.RowHeadersVisible = False
        Me.dgv.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv.Size = New System.Drawing.Size(797, 241)
        Me.dgv.TabIndex = 50
        '
        'ID
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ID.DefaultCellStyle = DataGridViewCellStyle4
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Width = 53
        '
        'DataOra
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataOra.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataOra.HeaderText = "DATA/ORA"
        Me.DataOra.Name = "DataOra"
        Me.DataOra.ReadOnly = True
        Me.DataOra.Width = 126
        '
        'TipoReg
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.TipoReg.DefaultCellStyle = DataGridViewCellStyle6
        Me.TipoReg.HeaderText = "TIPO REG."
        Me.TipoReg.Name = "TipoReg"
        Me.TipoReg.ReadOnly = True
        Me.TipoReg.Width = 119
        '
        'Operatore
        '
        Me.Operatore.HeaderText = "OPERATORE"
        Me.Operatore.Name = "Operatore"
        Me.Operatore.ReadOnly = True
        Me.Operatore.Width = 136
        '
        'Causale
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Causale.DefaultCellStyle = DataGridViewCellStyle7
        Me.Causale.HeaderText = "CAUSALE"
        Me.Causale.Name = "Causale"
        Me.Causale.ReadOnly = True
        Me.Causale.Width = 110
        '
        'NoteLav
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NoteLav.DefaultCellStyle = DataGridViewCellStyle8
        Me.NoteLav.HeaderText = "ANNOTAZIONI"
        Me.NoteLav.Name = "NoteLav"
        Me.NoteLav.ReadOnly = True
        Me.NoteLav.Width = 153
        '
        'lblMessages
        '
        Me.lblMessages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessages.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessages.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessages.Location = New System.Drawing.Point(20, 477)
        Me.lblMessages.Name = "lblMessages"
        Me.lblMessages.Size = New System.Drawing.Size(540, 76)
        Me.lblMessages.TabIndex = 51
        '
        'picBarCode
        '
        Me.picBarCode.Image = Global.My.Resources.GlobalResources.Barcode2
        Me.picBarCode.Location = New System.Drawing.Point(289, 39)
        Me.picBarCode.Name = "picBarCode"
        Me.picBarCode.Size = New System.Drawing.Size(48, 48)
        Me.picBarCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBarCode.TabIndex = 56
        Me.picBarCode.TabStop = False
        '
        'lblOrder
        '
        Me.lblOrder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOrder.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrder.Location = New System.Drawing.Point(154, 170)
        Me.lblOrder.Name = "lblOrder"
        Me.lblOrder.Size = New System.Drawing.Size(653, 33)
        Me.lblOrder.TabIndex = 55
        '
        'lblOrderLabel
        '
        Me.lblOrderLabel.AutoSize = True
        Me.lblOrderLabel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderLabel.Location = New System.Drawing.Point(16, 176)
        Me.lblOrderLabel.Name = "lblOrderLabel"
        Me.lblOrderLabel.Size = New System.Drawing.Size(92, 27)
        Me.lblOrderLabel.TabIndex = 54
        Me.lblOrderLabel.Text = "ORDINE"
        '
        'txtBill
        '
        Me.txtBill.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBill.Location = New System.Drawing.Point(154, 48)
        Me.txtBill.MaxLength = 15
        Me.txtBill.Name = "txtBill"
        Me.txtBill.Size = New System.Drawing.Size(129, 33)
        Me.txtBill.TabIndex = 53
        Me.txtBill.TabStop = False
        Me.txtBill.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblBill
        '
        Me.lblBill.AutoSize = True
        Me.lblBill.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBill.Location = New System.Drawing.Point(16, 48)
        Me.lblBill.Name = "lblBill"
        Me.lblBill.Size = New System.Drawing.Size(76, 27)
        Me.lblBill.TabIndex = 52
        Me.lblBill.Text = "BOLLA"
        '
        'lblCommessa
        '
        Me.lblCommessa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCommessa.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommessa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCommessa.Location = New System.Drawing.Point(154, 90)
        Me.lblCommessa.Name = "lblCommessa"
        Me.lblCommessa.Size = New System.Drawing.Size(653, 33)
        Me.lblCommessa.TabIndex = 58
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 27)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "COMMESSA"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 27)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "ORD. PROD."
        '
        'lblOperaz
        '
        Me.lblOperaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperaz.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperaz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperaz.Location = New System.Drawing.Point(154, 131)
        Me.lblOperaz.Name = "lblOperaz"
        Me.lblOperaz.Size = New System.Drawing.Size(653, 33)
        Me.lblOperaz.TabIndex = 60
        '
        'lblBolla
        '
        Me.lblBolla.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBolla.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBolla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBolla.Location = New System.Drawing.Point(343, 47)
        Me.lblBolla.Name = "lblBolla"
        Me.lblBolla.Size = New System.Drawing.Size(157, 33)
        Me.lblBolla.TabIndex = 61
        Me.lblBolla.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmQueryOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 562)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblBolla)
        Me.Controls.Add(Me.lblOperaz)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblCommessa)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picBarCode)
        Me.Controls.Add(Me.lblOrder)
        Me.Controls.Add(Me.lblOrderLabel)
        Me.Controls.Add(Me.txtBill)
        Me.Controls.Add(Me.lblBill)
        Me.Controls.Add(Me.lblMessages)
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTitleBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = Global.My.Resources.GlobalResources.program_icon
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQueryOrder"
        Me.Text = "INTERROGAZIONE PER BOLLA"
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitleBar As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents lblMessages As System.Windows.Forms.Label
    Friend WithEvents picBarCode As System.Windows.Forms.PictureBox
    Friend WithEvents lblOrder As System.Windows.Forms.Label
    Friend WithEvents lblOrderLabel As System.Windows.Forms.Label
    Friend WithEvents txtBill As System.Windows.Forms.TextBox
    Friend WithEvents lblBill As System.Windows.Forms.Label
    Friend WithEvents lblCommessa As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblOperaz As System.Windows.Forms.Label
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataOra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoReg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Operatore As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Causale As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NoteLav As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblBolla As System.Windows.Forms.Label
End Class
