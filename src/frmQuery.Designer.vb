<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuery
    Inherits WorkerForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblMessages = New System.Windows.Forms.Label
        Me.dgv = New System.Windows.Forms.DataGridView
        Me.lblOperatorBadge = New System.Windows.Forms.Label
        Me.lblOperatorDescription = New System.Windows.Forms.Label
        Me.lblOperatorBadgeLabel = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblTitleBar = New System.Windows.Forms.Label
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataOra = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TipoReg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Commessa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ordine = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Operazione = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Causale = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NOTELAV = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMessages
        '
        Me.lblMessages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessages.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessages.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessages.Location = New System.Drawing.Point(21, 509)
        Me.lblMessages.Name = "lblMessages"
        Me.lblMessages.Size = New System.Drawing.Size(540, 66)
        Me.lblMessages.TabIndex = 51
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.AllowUserToResizeRows = False
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgv.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1
        Me.dgv.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgv.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.DataOra, Me.TipoReg, Me.Commessa, Me.Ordine, Me.Operazione, Me.Causale, Me.NOTELAV})
        Me.dgv.Location = New System.Drawing.Point(21, 97)
        Me.dgv.MultiSelect = False
        Me.dgv.Name = "dgv"
        Me.dgv.ReadOnly = True
        Me.dgv.RowHeadersVisible = False
        Me.dgv.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv.RowsDefaultCellStyle = dataGridViewCellStyle3
        Me.dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv.Size = New System.Drawing.Size(797, 395)
        Me.dgv.TabIndex = 50
        '
        'lblOperatorBadge
        '
        Me.lblOperatorBadge.BackColor = System.Drawing.SystemColors.Control
        Me.lblOperatorBadge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperatorBadge.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorBadge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperatorBadge.Location = New System.Drawing.Point(156, 49)
        Me.lblOperatorBadge.Name = "lblOperatorBadge"
        Me.lblOperatorBadge.Size = New System.Drawing.Size(103, 33)
        Me.lblOperatorBadge.TabIndex = 32
        '
        'lblOperatorDescription
        '
        Me.lblOperatorDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblOperatorDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperatorDescription.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperatorDescription.Location = New System.Drawing.Point(284, 49)
        Me.lblOperatorDescription.Name = "lblOperatorDescription"
        Me.lblOperatorDescription.Size = New System.Drawing.Size(534, 33)
        Me.lblOperatorDescription.TabIndex = 33
        '
        'lblOperatorBadgeLabel
        '
        Me.lblOperatorBadgeLabel.AutoSize = True
        Me.lblOperatorBadgeLabel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorBadgeLabel.Location = New System.Drawing.Point(16, 50)
        Me.lblOperatorBadgeLabel.Name = "lblOperatorBadgeLabel"
        Me.lblOperatorBadgeLabel.Size = New System.Drawing.Size(134, 27)
        Me.lblOperatorBadgeLabel.TabIndex = 31
        Me.lblOperatorBadgeLabel.Text = "OPERATORE"
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(581, 518)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(237, 57)
        Me.btnCancel.TabIndex = 49
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "ANNULLA (F11)"
        Me.btnCancel.UseVisualStyleBackColor = True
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
        Me.lblTitleBar.Text = "INTERROGAZIONE"
        Me.lblTitleBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ID
        '
        dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ID.DefaultCellStyle = dataGridViewCellStyle4
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Width = 53
        '
        'DataOra
        '
        dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataOra.DefaultCellStyle = dataGridViewCellStyle5
        Me.DataOra.HeaderText = "DATA/ORA"
        Me.DataOra.Name = "DataOra"
        Me.DataOra.ReadOnly = True
        Me.DataOra.Width = 126
        '
        'TipoReg
        '
        dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TipoReg.DefaultCellStyle = dataGridViewCellStyle6
        Me.TipoReg.HeaderText = "TIPO REG."
        Me.TipoReg.Name = "TipoReg"
        Me.TipoReg.ReadOnly = True
        Me.TipoReg.Width = 119
        '
        'Commessa
        '
        dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Commessa.DefaultCellStyle = dataGridViewCellStyle7
        Me.Commessa.HeaderText = "COMMESSA"
        Me.Commessa.Name = "Commessa"
        Me.Commessa.ReadOnly = True
        Me.Commessa.Width = 127
        '
        'Ordine
        '
        dataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Ordine.DefaultCellStyle = dataGridViewCellStyle8
        Me.Ordine.HeaderText = "ORDINE"
        Me.Ordine.Name = "Ordine"
        Me.Ordine.ReadOnly = True
        Me.Ordine.Width = 99
        '
        'Operazione
        '
        dataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Operazione.DefaultCellStyle = dataGridViewCellStyle9
        Me.Operazione.HeaderText = "OPERAZIONE"
        Me.Operazione.Name = "Operazione"
        Me.Operazione.ReadOnly = True
        Me.Operazione.Width = 142
        '
        'Causale
        '
        dataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Causale.DefaultCellStyle = dataGridViewCellStyle10
        Me.Causale.HeaderText = "CAUSALE"
        Me.Causale.Name = "Causale"
        Me.Causale.ReadOnly = True
        Me.Causale.Width = 110
        '
        'NOTELAV
        '
        dataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NOTELAV.DefaultCellStyle = dataGridViewCellStyle11
        Me.NOTELAV.HeaderText = "ANNOTAZIONI"
        Me.NOTELAV.Name = "NOTELAV"
        Me.NOTELAV.ReadOnly = True
        Me.NOTELAV.Width = 153
        '
        'frmQuery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 589)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMessages)
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.lblOperatorBadge)
        Me.Controls.Add(Me.lblOperatorDescription)
        Me.Controls.Add(Me.lblOperatorBadgeLabel)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTitleBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = Global.My.Resources.GlobalResources.program_icon
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQuery"
        Me.Text = "INTERROGAZIONE"
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitleBar As System.Windows.Forms.Label
    Friend WithEvents lblOperatorBadge As System.Windows.Forms.Label
    Friend WithEvents lblOperatorDescription As System.Windows.Forms.Label
    Friend WithEvents lblOperatorBadgeLabel As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents lblMessages As System.Windows.Forms.Label
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataOra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoReg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Commessa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ordine As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Operazione As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Causale As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NOTELAV As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
