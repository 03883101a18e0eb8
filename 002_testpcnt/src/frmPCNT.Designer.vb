<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPCNT
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents lblPROC As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblTIME As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents timSEC As System.Windows.Forms.Timer
	Public WithEvents cmbVVOD As System.Windows.Forms.Button
	Public WithEvents cmbEXIT As System.Windows.Forms.Button
	Public WithEvents cmbSTART As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblSKOR As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPCNT))
		Me.lblPROC = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblTIME = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.timSEC = New System.Windows.Forms.Timer(Me.components)
		Me.cmbVVOD = New System.Windows.Forms.Button
		Me.cmbEXIT = New System.Windows.Forms.Button
		Me.cmbSTART = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblSKOR = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'lblPROC
		'
		Me.lblPROC.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblPROC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblPROC.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPROC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.lblPROC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblPROC.Location = New System.Drawing.Point(84, 28)
		Me.lblPROC.Name = "lblPROC"
		Me.lblPROC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPROC.Size = New System.Drawing.Size(209, 25)
		Me.lblPROC.TabIndex = 15
		Me.lblPROC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(14, 32)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(69, 15)
		Me.Label3.TabIndex = 14
		Me.Label3.Text = "Процент:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblTIME
		'
		Me.lblTIME.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblTIME.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblTIME.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.lblTIME.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblTIME.Location = New System.Drawing.Point(84, 107)
		Me.lblTIME.Name = "lblTIME"
		Me.lblTIME.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTIME.Size = New System.Drawing.Size(209, 25)
		Me.lblTIME.TabIndex = 12
		Me.lblTIME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label2.Location = New System.Drawing.Point(24, 111)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(54, 15)
		Me.Label2.TabIndex = 11
		Me.Label2.Text = "Время:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'timSEC
		'
		'
		'cmbVVOD
		'
		Me.cmbVVOD.BackColor = System.Drawing.SystemColors.Control
		Me.cmbVVOD.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbVVOD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.cmbVVOD.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmbVVOD.Location = New System.Drawing.Point(12, 154)
		Me.cmbVVOD.Name = "cmbVVOD"
		Me.cmbVVOD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbVVOD.Size = New System.Drawing.Size(75, 33)
		Me.cmbVVOD.TabIndex = 17
		Me.cmbVVOD.Text = "Число"
		Me.cmbVVOD.UseVisualStyleBackColor = False
		'
		'cmbEXIT
		'
		Me.cmbEXIT.BackColor = System.Drawing.SystemColors.Control
		Me.cmbEXIT.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbEXIT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.cmbEXIT.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmbEXIT.Location = New System.Drawing.Point(218, 154)
		Me.cmbEXIT.Name = "cmbEXIT"
		Me.cmbEXIT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbEXIT.Size = New System.Drawing.Size(75, 33)
		Me.cmbEXIT.TabIndex = 16
		Me.cmbEXIT.Text = "Выход"
		Me.cmbEXIT.UseVisualStyleBackColor = False
		'
		'cmbSTART
		'
		Me.cmbSTART.BackColor = System.Drawing.SystemColors.Control
		Me.cmbSTART.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbSTART.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.cmbSTART.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmbSTART.Location = New System.Drawing.Point(115, 154)
		Me.cmbSTART.Name = "cmbSTART"
		Me.cmbSTART.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbSTART.Size = New System.Drawing.Size(75, 33)
		Me.cmbSTART.TabIndex = 13
		Me.cmbSTART.Text = "СТАРТ"
		Me.cmbSTART.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label1.Location = New System.Drawing.Point(9, 72)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(74, 15)
		Me.Label1.TabIndex = 10
		Me.Label1.Text = "Скорость:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblSKOR
		'
		Me.lblSKOR.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblSKOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblSKOR.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSKOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.lblSKOR.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblSKOR.Location = New System.Drawing.Point(84, 68)
		Me.lblSKOR.Name = "lblSKOR"
		Me.lblSKOR.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSKOR.Size = New System.Drawing.Size(209, 25)
		Me.lblSKOR.TabIndex = 9
		Me.lblSKOR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'frmPCNT
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(304, 204)
		Me.Controls.Add(Me.lblPROC)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.lblTIME)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.cmbVVOD)
		Me.Controls.Add(Me.cmbEXIT)
		Me.Controls.Add(Me.cmbSTART)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblSKOR)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "frmPCNT"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "TestPC64"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
