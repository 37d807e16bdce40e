Option Strict Off
Option Explicit On
Partial Class frmUpdate

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents btnDownload As System.Windows.Forms.Button
	Friend WithEvents btnAnnulla As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents lblLastUpdate As System.Windows.Forms.Label
	Friend WithEvents lblStatus As System.Windows.Forms.Label
	Friend WithEvents prbPatch As System.Windows.Forms.ProgressBar
	Friend WithEvents btnProxy As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUpdate))
		Me.PictureBox3 = New System.Windows.Forms.PictureBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.btnDownload = New System.Windows.Forms.Button
		Me.btnAnnulla = New System.Windows.Forms.Button
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.btnProxy = New System.Windows.Forms.Button
		Me.lblLastUpdate = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.lblStatus = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.prbPatch = New System.Windows.Forms.ProgressBar
		Me.GroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'PictureBox3
		'
		Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
		Me.PictureBox3.Location = New System.Drawing.Point(24, 15)
		Me.PictureBox3.Name = "PictureBox3"
		Me.PictureBox3.Size = New System.Drawing.Size(24, 24)
		Me.PictureBox3.TabIndex = 12
		Me.PictureBox3.TabStop = False
		'
		'Label2
		'
		Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.Label2.Location = New System.Drawing.Point(24, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(336, 32)
		Me.Label2.TabIndex = 14
		Me.Label2.Text = "Questa procedura, consente di aggiornare l'elenco delle Patch da Verificare/Insta" & _
		"llare su questo sistema"
		'
		'btnDownload
		'
		Me.btnDownload.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnDownload.Location = New System.Drawing.Point(24, 157)
		Me.btnDownload.Name = "btnDownload"
		Me.btnDownload.Size = New System.Drawing.Size(104, 23)
		Me.btnDownload.TabIndex = 15
		Me.btnDownload.Text = "&Download"
		'
		'btnAnnulla
		'
		Me.btnAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnAnnulla.Location = New System.Drawing.Point(264, 157)
		Me.btnAnnulla.Name = "btnAnnulla"
		Me.btnAnnulla.Size = New System.Drawing.Size(104, 23)
		Me.btnAnnulla.TabIndex = 16
		Me.btnAnnulla.Text = "&Chiudi"
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.btnProxy)
		Me.GroupBox1.Controls.Add(Me.lblLastUpdate)
		Me.GroupBox1.Controls.Add(Me.Label4)
		Me.GroupBox1.Controls.Add(Me.lblStatus)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me.prbPatch)
		Me.GroupBox1.Controls.Add(Me.btnAnnulla)
		Me.GroupBox1.Controls.Add(Me.btnDownload)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.GroupBox1.Location = New System.Drawing.Point(18, 22)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(391, 200)
		Me.GroupBox1.TabIndex = 17
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "        Update Verifica Patch XP v3.7"
		'
		'btnProxy
		'
		Me.btnProxy.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnProxy.Location = New System.Drawing.Point(143, 157)
		Me.btnProxy.Name = "btnProxy"
		Me.btnProxy.Size = New System.Drawing.Size(104, 23)
		Me.btnProxy.TabIndex = 22
		Me.btnProxy.Text = "&Proxy"
		'
		'lblLastUpdate
		'
		Me.lblLastUpdate.ForeColor = System.Drawing.Color.Green
		Me.lblLastUpdate.Location = New System.Drawing.Point(160, 64)
		Me.lblLastUpdate.Name = "lblLastUpdate"
		Me.lblLastUpdate.Size = New System.Drawing.Size(88, 16)
		Me.lblLastUpdate.TabIndex = 21
		Me.lblLastUpdate.Text = "30/10/2005"
		Me.lblLastUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label4
		'
		Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaption
		Me.Label4.Location = New System.Drawing.Point(8, 64)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(152, 16)
		Me.Label4.TabIndex = 20
		Me.Label4.Text = "Data ultimo aggiornamento:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblStatus
		'
		Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblStatus.Location = New System.Drawing.Point(57, 123)
		Me.lblStatus.Name = "lblStatus"
		Me.lblStatus.Size = New System.Drawing.Size(311, 16)
		Me.lblStatus.TabIndex = 19
		Me.lblStatus.Text = "Pronto"
		Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(17, 123)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(40, 16)
		Me.Label1.TabIndex = 18
		Me.Label1.Text = "Stato:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'prbPatch
		'
		Me.prbPatch.Location = New System.Drawing.Point(24, 92)
		Me.prbPatch.Maximum = 10
		Me.prbPatch.Name = "prbPatch"
		Me.prbPatch.Size = New System.Drawing.Size(344, 20)
		Me.prbPatch.TabIndex = 17
		'
		'frmUpdate
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
		Me.ClientSize = New System.Drawing.Size(426, 248)
		Me.Controls.Add(Me.PictureBox3)
		Me.Controls.Add(Me.GroupBox1)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmUpdate"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Update"
		Me.GroupBox1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
