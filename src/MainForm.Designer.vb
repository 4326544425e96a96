<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.txtOperatorBadge = New System.Windows.Forms.TextBox
        Me.lblOperatorCode = New System.Windows.Forms.Label
        Me.btnStartJob = New System.Windows.Forms.Button
        Me.btnFinishJob = New System.Windows.Forms.Button
        Me.btnQuit = New System.Windows.Forms.Button
        Me.lblOperatorDescription = New System.Windows.Forms.Label
        Me.lblMessages = New System.Windows.Forms.Label
        Me.btnQuery = New System.Windows.Forms.Button
        Me.picBarCode = New System.Windows.Forms.PictureBox
        Me.lblTitleBar = New System.Windows.Forms.Label
        Me.btnQueryOrder = New System.Windows.Forms.Button
        Me.btnChiudiFase = New System.Windows.Forms.Button
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtOperatorBadge
        '
        Me.txtOperatorBadge.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOperatorBadge.Location = New System.Drawing.Point(152, 62)
        Me.txtOperatorBadge.Name = "txtOperatorBadge"
        Me.txtOperatorBadge.Size = New System.Drawing.Size(132, 33)
        Me.txtOperatorBadge.TabIndex = 1
        Me.txtOperatorBadge.TabStop = False
        Me.txtOperatorBadge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblOperatorCode
        '
        Me.lblOperatorCode.AutoSize = True
        Me.lblOperatorCode.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorCode.Location = New System.Drawing.Point(12, 62)
        Me.lblOperatorCode.Name = "lblOperatorCode"
        Me.lblOperatorCode.Size = New System.Drawing.Size(134, 27)
        Me.lblOperatorCode.TabIndex = 0
        Me.lblOperatorCode.Text = "OPERATORE"
        '
        'btnStartJob
        '
        Me.btnStartJob.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartJob.Location = New System.Drawing.Point(17, 150)
        Me.btnStartJob.Name = "btnStartJob"
        Me.btnStartJob.Size = New System.Drawing.Size(243, 95)
        Me.btnStartJob.TabIndex = 3
        Me.btnStartJob.TabStop = False
        Me.btnStartJob.Text = "INIZIO LAVORO" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(F6)"
        Me.btnStartJob.UseVisualStyleBackColor = True
        '
        'btnFinishJob
        '
        Me.btnFinishJob.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinishJob.Location = New System.Drawing.Point(289, 150)
        Me.btnFinishJob.Name = "btnFinishJob"
        Me.btnFinishJob.Size = New System.Drawing.Size(243, 95)
        Me.btnFinishJob.TabIndex = 4
        Me.btnFinishJob.TabStop = False
        Me.btnFinishJob.Text = "FINE LAVORO" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(F7)"
        Me.btnFinishJob.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(549, 293)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(243, 95)
        Me.btnQuit.TabIndex = 7
        Me.btnQuit.TabStop = False
        Me.btnQuit.Text = "ESCI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(F11)"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'lblOperatorDescription
        '
        Me.lblOperatorDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOperatorDescription.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperatorDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblOperatorDescription.Location = New System.Drawing.Point(341, 62)
        Me.lblOperatorDescription.Name = "lblOperatorDescription"
        Me.lblOperatorDescription.Size = New System.Drawing.Size(462, 33)
        Me.lblOperatorDescription.TabIndex = 9
        '
        'lblMessages
        '
        Me.lblMessages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessages.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessages.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessages.Location = New System.Drawing.Point(17, 435)
        Me.lblMessages.Name = "lblMessages"
        Me.lblMessages.Size = New System.Drawing.Size(786, 136)
        Me.lblMessages.TabIndex = 10
        '
        'btnQuery
        '
        Me.btnQuery.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQuery.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnQuery.Location = New System.Drawing.Point(17, 293)
        Me.btnQuery.Name = "btnQuery"
        Me.btnQuery.Size = New System.Drawing.Size(243, 95)
        Me.btnQuery.TabIndex = 6
        Me.btnQuery.TabStop = False
        Me.btnQuery.Text = "INTERROGA " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(F9)"
        Me.btnQuery.UseVisualStyleBackColor = True
        '
        'picBarCode
        '
        Me.picBarCode.Image = Global.My.Resources.GlobalResources.Barcode2
        Me.picBarCode.Location = New System.Drawing.Point(287, 54)
        Me.picBarCode.Name = "picBarCode"
        Me.picBarCode.Size = New System.Drawing.Size(48, 48)
        Me.picBarCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBarCode.TabIndex = 4
        Me.picBarCode.TabStop = False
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
        Me.lblTitleBar.Size = New System.Drawing.Size(825, 31)
        Me.lblTitleBar.TabIndex = 11
        Me.lblTitleBar.Text = "RACCOLTA DATI PRODUZIONE"
        Me.lblTitleBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnQueryOrder
        '
        Me.btnQueryOrder.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQueryOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQueryOrder.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnQueryOrder.Location = New System.Drawing.Point(289, 293)
        Me.btnQueryOrder.Name = "btnQueryOrder"
        Me.btnQueryOrder.Size = New System.Drawing.Size(243, 95)
        Me.btnQueryOrder.TabIndex = 12
        Me.btnQueryOrder.TabStop = False
        Me.btnQueryOrder.Text = "INTERROGA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PER BOLLA (F10)"
        Me.btnQueryOrder.UseVisualStyleBackColor = True
        '
        'btnChiudiFase
        '
        Me.btnChiudiFase.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudiFase.Location = New System.Drawing.Point(549, 150)
        Me.btnChiudiFase.Name = "btnChiudiFase"
        Me.btnChiudiFase.Size = New System.Drawing.Size(243, 95)
        Me.btnChiudiFase.TabIndex = 13
        Me.btnChiudiFase.TabStop = False
        Me.btnChiudiFase.Text = "CHIUDI FASE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(F8)"
        Me.btnChiudiFase.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(830, 587)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnChiudiFase)
        Me.Controls.Add(Me.btnQueryOrder)
        Me.Controls.Add(Me.lblTitleBar)
        Me.Controls.Add(Me.lblMessages)
        Me.Controls.Add(Me.lblOperatorDescription)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnQuery)
        Me.Controls.Add(Me.btnFinishJob)
        Me.Controls.Add(Me.btnStartJob)
        Me.Controls.Add(Me.picBarCode)
        Me.Controls.Add(Me.lblOperatorCode)
        Me.Controls.Add(Me.txtOperatorBadge)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = Global.My.Resources.GlobalResources.program_icon
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RACCOLTA DATI PRODUZIONE  [1.10]"
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtOperatorBadge As System.Windows.Forms.TextBox
    Friend WithEvents lblOperatorCode As System.Windows.Forms.Label
    Friend WithEvents picBarCode As System.Windows.Forms.PictureBox
    Friend WithEvents btnStartJob As System.Windows.Forms.Button
    Friend WithEvents btnFinishJob As System.Windows.Forms.Button
    Friend WithEvents btnQuery As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents lblOperatorDescription As System.Windows.Forms.Label
    Friend WithEvents lblMessages As System.Windows.Forms.Label
    Friend WithEvents lblTitleBar As System.Windows.Forms.Label
    Friend WithEvents btnQueryOrder As System.Windows.Forms.Button
    Friend WithEvents btnChiudiFase As System.Windows.Forms.Button

End Class
