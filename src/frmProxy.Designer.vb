<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProxy
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione WIn Form "

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Friend WithEvents txtProxy As System.Windows.Forms.TextBox
    Friend WithEvents txtPorta As System.Windows.Forms.TextBox
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbNessuno As System.Windows.Forms.RadioButton
    Friend WithEvents btnSalva As System.Windows.Forms.Button
    Friend WithEvents rbPersonalizzato As System.Windows.Forms.RadioButton
    Friend WithEvents grpProxy As System.Windows.Forms.GroupBox
    Friend WithEvents lblProxy As System.Windows.Forms.Label
    Friend WithEvents chkAutenticazione As System.Windows.Forms.CheckBox
    Friend WithEvents lblPorta As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmProxy))
        Me.btnSalva = New System.Windows.Forms.Button()
        Me.grpProxy = New System.Windows.Forms.GroupBox()
        Me.txtPorta = New System.Windows.Forms.TextBox()
        Me.lblPorta = New System.Windows.Forms.Label()
        Me.txtProxy = New System.Windows.Forms.TextBox()
        Me.lblProxy = New System.Windows.Forms.Label()
        Me.chkAutenticazione = New System.Windows.Forms.CheckBox()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbNessuno = New System.Windows.Forms.RadioButton()
        Me.rbPersonalizzato = New System.Windows.Forms.RadioButton()
        Me.grpProxy.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSalva
        '
        Me.btnSalva.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSalva.Location = New System.Drawing.Point(34, 218)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Size = New System.Drawing.Size(100, 23)
        Me.btnSalva.TabIndex = 2
        Me.btnSalva.Text = "&Salva"
        '
        'grpProxy
        '
        Me.grpProxy.Controls.Add(Me.txtPorta)
        Me.grpProxy.Controls.Add(Me.lblPorta)
        Me.grpProxy.Controls.Add(Me.txtProxy)
        Me.grpProxy.Controls.Add(Me.lblProxy)
        Me.grpProxy.Controls.Add(Me.chkAutenticazione)
        Me.grpProxy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProxy.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.grpProxy.Location = New System.Drawing.Point(16, 90)
        Me.grpProxy.Name = "grpProxy"
        Me.grpProxy.Size = New System.Drawing.Size(256, 107)
        Me.grpProxy.TabIndex = 1
        Me.grpProxy.TabStop = False
        Me.grpProxy.Text = "Server Proxy"
        '
        'txtPorta
        '
        Me.txtPorta.Enabled = False
        Me.txtPorta.Location = New System.Drawing.Point(58, 44)
        Me.txtPorta.Name = "txtPorta"
        Me.txtPorta.Size = New System.Drawing.Size(60, 21)
        Me.txtPorta.TabIndex = 1
        Me.txtPorta.Text = ""
        '
        'lblPorta
        '
        Me.lblPorta.Enabled = False
        Me.lblPorta.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPorta.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblPorta.Location = New System.Drawing.Point(22, 49)
        Me.lblPorta.Name = "lblPorta"
        Me.lblPorta.Size = New System.Drawing.Size(32, 16)
        Me.lblPorta.TabIndex = 2
        Me.lblPorta.Text = "Porta:"
        Me.lblPorta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProxy
        '
        Me.txtProxy.Enabled = False
        Me.txtProxy.Location = New System.Drawing.Point(58, 20)
        Me.txtProxy.Name = "txtProxy"
        Me.txtProxy.Size = New System.Drawing.Size(140, 21)
        Me.txtProxy.TabIndex = 0
        Me.txtProxy.Text = ""
        '
        'lblProxy
        '
        Me.lblProxy.Enabled = False
        Me.lblProxy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblProxy.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblProxy.Location = New System.Drawing.Point(21, 25)
        Me.lblProxy.Name = "lblProxy"
        Me.lblProxy.Size = New System.Drawing.Size(32, 16)
        Me.lblProxy.TabIndex = 0
        Me.lblProxy.Text = "Proxy:"
        Me.lblProxy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAutenticazione
        '
        Me.chkAutenticazione.Location = New System.Drawing.Point(21, 72)
        Me.chkAutenticazione.Name = "chkAutenticazione"
        Me.chkAutenticazione.Size = New System.Drawing.Size(222, 16)
        Me.chkAutenticazione.TabIndex = 2
        Me.chkAutenticazione.Text = "Il Server Proxy richiede l'Autenticazione"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAnnulla.Location = New System.Drawing.Point(155, 218)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(100, 23)
        Me.btnAnnulla.TabIndex = 3
        Me.btnAnnulla.Text = "&Annulla"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbNessuno)
        Me.GroupBox3.Controls.Add(Me.rbPersonalizzato)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.GroupBox3.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(192, 66)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Scelta Proxy"
        '
        'rbNessuno
        '
        Me.rbNessuno.Checked = True
        Me.rbNessuno.Location = New System.Drawing.Point(21, 20)
        Me.rbNessuno.Name = "rbNessuno"
        Me.rbNessuno.Size = New System.Drawing.Size(120, 16)
        Me.rbNessuno.TabIndex = 0
        Me.rbNessuno.TabStop = True
        Me.rbNessuno.Text = "Nessuno"
        '
        'rbPersonalizzato
        '
        Me.rbPersonalizzato.Location = New System.Drawing.Point(21, 37)
        Me.rbPersonalizzato.Name = "rbPersonalizzato"
        Me.rbPersonalizzato.Size = New System.Drawing.Size(120, 16)
        Me.rbPersonalizzato.TabIndex = 1
        Me.rbPersonalizzato.Text = "Personalizzato"
        '
        'frmProxy
        '
        Me.AcceptButton = Me.btnSalva
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(288, 264)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.grpProxy)
        Me.Controls.Add(Me.btnSalva)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProxy"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configura Server Proxy"
        Me.grpProxy.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
