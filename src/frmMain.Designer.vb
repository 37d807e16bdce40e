Partial Class frmMain
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuVerify As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents dgtPatch As System.Windows.Forms.DataGrid
    Friend WithEvents dstPatch As System.Data.DataSet
    Friend WithEvents tblPatch As System.Data.DataTable
    Friend WithEvents clmPatch As System.Data.DataColumn
    Friend WithEvents clmLink As System.Data.DataColumn
    Friend WithEvents stylePatch As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents tbcolPatch As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents tbcolLink As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents btnVerifica As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnMS As System.Windows.Forms.Button
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents btnInstalla As System.Windows.Forms.Button
    Friend WithEvents btnTutte As System.Windows.Forms.Button
    Friend WithEvents btnMSNew As System.Windows.Forms.Button
    Friend WithEvents btnReportInst As System.Windows.Forms.Button
    Friend WithEvents btnReportVerify As System.Windows.Forms.Button
    Friend WithEvents mnuInstall As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInstallAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMSNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStartVerify As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDownload As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfo As System.Windows.Forms.MenuItem
    Friend WithEvents lblVerify As System.Windows.Forms.Label
    Friend WithEvents lblPatch As System.Windows.Forms.Label
    Friend WithEvents dropPatch As System.Windows.Forms.ComboBox
    Friend WithEvents clmDownload As System.Data.DataColumn
    Friend WithEvents tbcolDownload As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents lblDescrizione As System.Windows.Forms.Label
    Friend WithEvents prbPatch As System.Windows.Forms.ProgressBar
    Friend WithEvents grpInstall As System.Windows.Forms.GroupBox
    Friend WithEvents grpVerify As System.Windows.Forms.GroupBox
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents myTip As System.Windows.Forms.ToolTip
    Friend WithEvents mnuLogInstall As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLogVerify As System.Windows.Forms.MenuItem
    Friend WithEvents btnSfoglia As System.Windows.Forms.Button
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents mnuSfoglia As System.Windows.Forms.MenuItem
    Friend WithEvents chkPatch As System.Windows.Forms.CheckBox
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents grpOpzioni As System.Windows.Forms.GroupBox
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents mnuUpdate As System.Windows.Forms.MenuItem
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.grpInstall = New System.Windows.Forms.GroupBox
        Me.btnSfoglia = New System.Windows.Forms.Button
        Me.prbPatch = New System.Windows.Forms.ProgressBar
        Me.lblPatch = New System.Windows.Forms.Label
        Me.lblDescrizione = New System.Windows.Forms.Label
        Me.btnMSNew = New System.Windows.Forms.Button
        Me.btnTutte = New System.Windows.Forms.Button
        Me.dropPatch = New System.Windows.Forms.ComboBox
        Me.btnInstalla = New System.Windows.Forms.Button
        Me.btnReportInst = New System.Windows.Forms.Button
        Me.grpVerify = New System.Windows.Forms.GroupBox
        Me.chkPatch = New System.Windows.Forms.CheckBox
        Me.btnDownload = New System.Windows.Forms.Button
        Me.lblVerify = New System.Windows.Forms.Label
        Me.btnVerifica = New System.Windows.Forms.Button
        Me.btnMS = New System.Windows.Forms.Button
        Me.dgtPatch = New System.Windows.Forms.DataGrid
        Me.dstPatch = New System.Data.DataSet
        Me.tblPatch = New System.Data.DataTable
        Me.clmPatch = New System.Data.DataColumn
        Me.clmLink = New System.Data.DataColumn
        Me.clmDownload = New System.Data.DataColumn
        Me.stylePatch = New System.Windows.Forms.DataGridTableStyle
        Me.tbcolPatch = New System.Windows.Forms.DataGridTextBoxColumn
        Me.tbcolLink = New System.Windows.Forms.DataGridTextBoxColumn
        Me.tbcolDownload = New System.Windows.Forms.DataGridTextBoxColumn
        Me.btnReportVerify = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.mnuSfoglia = New System.Windows.Forms.MenuItem
        Me.mnuInstall = New System.Windows.Forms.MenuItem
        Me.mnuInstallAll = New System.Windows.Forms.MenuItem
        Me.mnuMSNew = New System.Windows.Forms.MenuItem
        Me.mnuLogInstall = New System.Windows.Forms.MenuItem
        Me.mnuVerify = New System.Windows.Forms.MenuItem
        Me.mnuStartVerify = New System.Windows.Forms.MenuItem
        Me.mnuMS = New System.Windows.Forms.MenuItem
        Me.mnuDownload = New System.Windows.Forms.MenuItem
        Me.mnuLogVerify = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuUpdate = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuInfo = New System.Windows.Forms.MenuItem
        Me.btnAbout = New System.Windows.Forms.Button
        Me.myTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.grpOpzioni = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.grpInstall.SuspendLayout()
        Me.grpVerify.SuspendLayout()
        CType(Me.dgtPatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dstPatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tblPatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpInstall
        '
        Me.grpInstall.Controls.Add(Me.btnSfoglia)
        Me.grpInstall.Controls.Add(Me.prbPatch)
        Me.grpInstall.Controls.Add(Me.lblPatch)
        Me.grpInstall.Controls.Add(Me.lblDescrizione)
        Me.grpInstall.Controls.Add(Me.btnMSNew)
        Me.grpInstall.Controls.Add(Me.btnTutte)
        Me.grpInstall.Controls.Add(Me.dropPatch)
        Me.grpInstall.Controls.Add(Me.btnInstalla)
        Me.grpInstall.Controls.Add(Me.btnReportInst)
        Me.grpInstall.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpInstall.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpInstall.Location = New System.Drawing.Point(24, 16)
        Me.grpInstall.Name = "grpInstall"
        Me.grpInstall.Size = New System.Drawing.Size(616, 144)
        Me.grpInstall.TabIndex = 1
        Me.grpInstall.TabStop = False
        Me.grpInstall.Text = "          Nuove Installazioni"
        '
        'btnSfoglia
        '
        Me.btnSfoglia.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSfoglia.Location = New System.Drawing.Point(16, 112)
        Me.btnSfoglia.Name = "btnSfoglia"
        Me.btnSfoglia.Size = New System.Drawing.Size(104, 23)
        Me.btnSfoglia.TabIndex = 1
        Me.btnSfoglia.Text = "&Sfoglia"
        Me.myTip.SetToolTip(Me.btnSfoglia, "Clicca per selezionare la cartella contenente le Patch da Installare")
        '
        'prbPatch
        '
        Me.prbPatch.Location = New System.Drawing.Point(176, 43)
        Me.prbPatch.Name = "prbPatch"
        Me.prbPatch.Size = New System.Drawing.Size(424, 20)
        Me.prbPatch.TabIndex = 13
        Me.prbPatch.Visible = False
        '
        'lblPatch
        '
        Me.lblPatch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPatch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPatch.ForeColor = System.Drawing.Color.Green
        Me.lblPatch.Location = New System.Drawing.Point(16, 21)
        Me.lblPatch.Name = "lblPatch"
        Me.lblPatch.Size = New System.Drawing.Size(584, 16)
        Me.lblPatch.TabIndex = 12
        '
        'lblDescrizione
        '
        Me.lblDescrizione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescrizione.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDescrizione.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrizione.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblDescrizione.Location = New System.Drawing.Point(16, 72)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(584, 34)
        Me.lblDescrizione.TabIndex = 11
        '
        'btnMSNew
        '
        Me.btnMSNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMSNew.Location = New System.Drawing.Point(352, 112)
        Me.btnMSNew.Name = "btnMSNew"
        Me.btnMSNew.Size = New System.Drawing.Size(104, 23)
        Me.btnMSNew.TabIndex = 4
        Me.btnMSNew.Text = "MS-Bulletin"
        Me.myTip.SetToolTip(Me.btnMSNew, "Clicca per aprire la pagina Microsoft con il Bulletin della Patch selezionata dal" & _
        "l'elenco")
        '
        'btnTutte
        '
        Me.btnTutte.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTutte.Location = New System.Drawing.Point(240, 112)
        Me.btnTutte.Name = "btnTutte"
        Me.btnTutte.Size = New System.Drawing.Size(104, 23)
        Me.btnTutte.TabIndex = 3
        Me.btnTutte.Text = "Inst. &Tutte"
        Me.myTip.SetToolTip(Me.btnTutte, "Clicca per Installare tutte le Patch presenti")
        '
        'dropPatch
        '
        Me.dropPatch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dropPatch.Location = New System.Drawing.Point(16, 42)
        Me.dropPatch.Name = "dropPatch"
        Me.dropPatch.Size = New System.Drawing.Size(152, 21)
        Me.dropPatch.TabIndex = 0
        '
        'btnInstalla
        '
        Me.btnInstalla.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnInstalla.Location = New System.Drawing.Point(128, 112)
        Me.btnInstalla.Name = "btnInstalla"
        Me.btnInstalla.Size = New System.Drawing.Size(104, 23)
        Me.btnInstalla.TabIndex = 2
        Me.btnInstalla.Text = "&Installa"
        Me.myTip.SetToolTip(Me.btnInstalla, "Clicca per Installare la Patch selezionata dall'elenco")
        '
        'btnReportInst
        '
        Me.btnReportInst.Enabled = False
        Me.btnReportInst.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnReportInst.Location = New System.Drawing.Point(464, 112)
        Me.btnReportInst.Name = "btnReportInst"
        Me.btnReportInst.Size = New System.Drawing.Size(104, 23)
        Me.btnReportInst.TabIndex = 5
        Me.btnReportInst.Text = "Log Installate"
        Me.myTip.SetToolTip(Me.btnReportInst, "Clicca per il Log della/e Patch Installata/e")
        '
        'grpVerify
        '
        Me.grpVerify.Controls.Add(Me.chkPatch)
        Me.grpVerify.Controls.Add(Me.btnDownload)
        Me.grpVerify.Controls.Add(Me.lblVerify)
        Me.grpVerify.Controls.Add(Me.btnVerifica)
        Me.grpVerify.Controls.Add(Me.btnMS)
        Me.grpVerify.Controls.Add(Me.dgtPatch)
        Me.grpVerify.Controls.Add(Me.btnReportVerify)
        Me.grpVerify.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpVerify.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpVerify.Location = New System.Drawing.Point(24, 168)
        Me.grpVerify.Name = "grpVerify"
        Me.grpVerify.Size = New System.Drawing.Size(784, 336)
        Me.grpVerify.TabIndex = 0
        Me.grpVerify.TabStop = False
        Me.grpVerify.Text = "         Verifica Installazioni"
        '
        'chkPatch
        '
        Me.chkPatch.Checked = True
        Me.chkPatch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPatch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPatch.ForeColor = System.Drawing.Color.Green
        Me.chkPatch.Location = New System.Drawing.Point(16, 272)
        Me.chkPatch.Name = "chkPatch"
        Me.chkPatch.Size = New System.Drawing.Size(392, 24)
        Me.chkPatch.TabIndex = 9
        Me.chkPatch.Text = "Verifica solo le Patch per le quali è stato rilasciato il Bollettino Microsoft"
        '
        'btnDownload
        '
        Me.btnDownload.Enabled = False
        Me.btnDownload.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDownload.Location = New System.Drawing.Point(240, 301)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(104, 23)
        Me.btnDownload.TabIndex = 2
        Me.btnDownload.Text = "Download"
        Me.myTip.SetToolTip(Me.btnDownload, "Clicca per scaricare la Patch dal sito Microsoft")
        '
        'lblVerify
        '
        Me.lblVerify.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblVerify.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerify.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblVerify.Location = New System.Drawing.Point(16, 256)
        Me.lblVerify.Name = "lblVerify"
        Me.lblVerify.Size = New System.Drawing.Size(744, 16)
        Me.lblVerify.TabIndex = 8
        Me.lblVerify.Text = "Clicca sul bottone Verifica per iniziare il controllo"
        '
        'btnVerifica
        '
        Me.btnVerifica.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnVerifica.Location = New System.Drawing.Point(16, 301)
        Me.btnVerifica.Name = "btnVerifica"
        Me.btnVerifica.Size = New System.Drawing.Size(104, 23)
        Me.btnVerifica.TabIndex = 0
        Me.btnVerifica.Text = "&Verifica"
        Me.myTip.SetToolTip(Me.btnVerifica, "Clicca per verificare la mancanza delle principali Patch su questo sistema")
        '
        'btnMS
        '
        Me.btnMS.Enabled = False
        Me.btnMS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMS.Location = New System.Drawing.Point(128, 301)
        Me.btnMS.Name = "btnMS"
        Me.btnMS.Size = New System.Drawing.Size(104, 23)
        Me.btnMS.TabIndex = 1
        Me.btnMS.Text = "MS-Bulletin"
        Me.myTip.SetToolTip(Me.btnMS, "Clicca per aprire la pagina Microsoft con il Bulletin della Patch selezionata dal" & _
        "l'elenco")
        '
        'dgtPatch
        '
        Me.dgtPatch.AllowNavigation = False
        Me.dgtPatch.AllowSorting = False
        Me.dgtPatch.CaptionFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgtPatch.CaptionVisible = False
        Me.dgtPatch.DataMember = "tblPatch"
        Me.dgtPatch.DataSource = Me.dstPatch
        Me.dgtPatch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgtPatch.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgtPatch.Location = New System.Drawing.Point(16, 16)
        Me.dgtPatch.Name = "dgtPatch"
        Me.dgtPatch.ReadOnly = True
        Me.dgtPatch.Size = New System.Drawing.Size(752, 232)
        Me.dgtPatch.TabIndex = 4
        Me.dgtPatch.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.stylePatch})
        Me.dgtPatch.TabStop = False
        '
        'dstPatch
        '
        Me.dstPatch.DataSetName = "dstPatch"
        Me.dstPatch.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.dstPatch.Tables.AddRange(New System.Data.DataTable() {Me.tblPatch})
        '
        'tblPatch
        '
        Me.tblPatch.Columns.AddRange(New System.Data.DataColumn() {Me.clmPatch, Me.clmLink, Me.clmDownload})
        Me.tblPatch.TableName = "tblPatch"
        '
        'clmPatch
        '
        Me.clmPatch.ColumnName = "Patch"
        '
        'clmLink
        '
        Me.clmLink.ColumnName = "Link"
        '
        'clmDownload
        '
        Me.clmDownload.ColumnName = "Download"
        '
        'stylePatch
        '
        Me.stylePatch.AllowSorting = False
        Me.stylePatch.BackColor = System.Drawing.Color.WhiteSmoke
        Me.stylePatch.DataGrid = Me.dgtPatch
        Me.stylePatch.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.tbcolPatch, Me.tbcolLink, Me.tbcolDownload})
        Me.stylePatch.HeaderForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.stylePatch.MappingName = "tblPatch"
        Me.stylePatch.ReadOnly = True
        Me.stylePatch.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        '
        'tbcolPatch
        '
        Me.tbcolPatch.Format = ""
        Me.tbcolPatch.FormatInfo = Nothing
        Me.tbcolPatch.HeaderText = "Patch"
        Me.tbcolPatch.MappingName = "Patch"
        Me.tbcolPatch.NullText = ""
        Me.tbcolPatch.ReadOnly = True
        Me.tbcolPatch.Width = 400
        '
        'tbcolLink
        '
        Me.tbcolLink.Format = ""
        Me.tbcolLink.FormatInfo = Nothing
        Me.tbcolLink.HeaderText = "Link"
        Me.tbcolLink.MappingName = "Link"
        Me.tbcolLink.NullText = ""
        Me.tbcolLink.ReadOnly = True
        Me.tbcolLink.Width = 450
        '
        'tbcolDownload
        '
        Me.tbcolDownload.Format = ""
        Me.tbcolDownload.FormatInfo = Nothing
        Me.tbcolDownload.HeaderText = "Download"
        Me.tbcolDownload.MappingName = "Download"
        Me.tbcolDownload.NullText = ""
        Me.tbcolDownload.ReadOnly = True
        Me.tbcolDownload.Width = 450
        '
        'btnReportVerify
        '
        Me.btnReportVerify.Enabled = False
        Me.btnReportVerify.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnReportVerify.Location = New System.Drawing.Point(352, 301)
        Me.btnReportVerify.Name = "btnReportVerify"
        Me.btnReportVerify.Size = New System.Drawing.Size(104, 23)
        Me.btnReportVerify.TabIndex = 3
        Me.btnReportVerify.Text = "Log Verifica"
        Me.myTip.SetToolTip(Me.btnReportVerify, "Clicca per il Log della verifica effettuata")
        '
        'btnExit
        '
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExit.Location = New System.Drawing.Point(702, 136)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(104, 23)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "&Esci"
        Me.myTip.SetToolTip(Me.btnExit, "Clicca per uscire dall'applicazione")
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.mnuVerify, Me.mnuOptions, Me.mnuAbout})
        '
        'mnuNew
        '
        Me.mnuNew.Index = 0
        Me.mnuNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSfoglia, Me.mnuInstall, Me.mnuInstallAll, Me.mnuMSNew, Me.mnuLogInstall})
        Me.mnuNew.Text = "&Nuove Installazioni"
        '
        'mnuSfoglia
        '
        Me.mnuSfoglia.Index = 0
        Me.mnuSfoglia.Text = "Sfoglia"
        '
        'mnuInstall
        '
        Me.mnuInstall.Index = 1
        Me.mnuInstall.Text = "Installa"
        '
        'mnuInstallAll
        '
        Me.mnuInstallAll.Index = 2
        Me.mnuInstallAll.Text = "Inst. Tutte"
        '
        'mnuMSNew
        '
        Me.mnuMSNew.Index = 3
        Me.mnuMSNew.Text = "MS-Bulletin"
        '
        'mnuLogInstall
        '
        Me.mnuLogInstall.Enabled = False
        Me.mnuLogInstall.Index = 4
        Me.mnuLogInstall.Text = "Log Installate"
        '
        'mnuVerify
        '
        Me.mnuVerify.Index = 1
        Me.mnuVerify.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStartVerify, Me.mnuMS, Me.mnuDownload, Me.mnuLogVerify})
        Me.mnuVerify.Text = "&Verifica Installazioni"
        '
        'mnuStartVerify
        '
        Me.mnuStartVerify.Index = 0
        Me.mnuStartVerify.Text = "Verifica"
        '
        'mnuMS
        '
        Me.mnuMS.Enabled = False
        Me.mnuMS.Index = 1
        Me.mnuMS.Text = "MS-Bulletin"
        '
        'mnuDownload
        '
        Me.mnuDownload.Enabled = False
        Me.mnuDownload.Index = 2
        Me.mnuDownload.Text = "Download"
        '
        'mnuLogVerify
        '
        Me.mnuLogVerify.Enabled = False
        Me.mnuLogVerify.Index = 3
        Me.mnuLogVerify.Text = "Log Verifica"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 2
        Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUpdate, Me.mnuExit})
        Me.mnuOptions.Text = "&Opzioni"
        '
        'mnuUpdate
        '
        Me.mnuUpdate.Index = 0
        Me.mnuUpdate.Text = "&Update"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 1
        Me.mnuExit.Text = "Esci"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 3
        Me.mnuAbout.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuInfo})
        Me.mnuAbout.Text = "&?"
        '
        'mnuInfo
        '
        Me.mnuInfo.Index = 0
        Me.mnuInfo.Text = "About..."
        '
        'btnAbout
        '
        Me.btnAbout.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAbout.Location = New System.Drawing.Point(702, 80)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(104, 23)
        Me.btnAbout.TabIndex = 2
        Me.btnAbout.Text = "&About..."
        Me.myTip.SetToolTip(Me.btnAbout, "Clicca per il Disclaimer di Verifica Patch XP")
        '
        'btnUpdate
        '
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUpdate.Location = New System.Drawing.Point(702, 108)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(104, 23)
        Me.btnUpdate.TabIndex = 8
        Me.btnUpdate.Text = "&Update"
        Me.myTip.SetToolTip(Me.btnUpdate, "Clicca per Aggiornare l'elenco delle Patch da Verificare/Installare su questo sis" & _
        "tema")
        '
        'picLogo
        '
        Me.picLogo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLogo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(664, 10)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(144, 62)
        Me.picLogo.TabIndex = 7
        Me.picLogo.TabStop = False
        Me.myTip.SetToolTip(Me.picLogo, "Visita il sito RalraRo.it")
        '
        'FolderBrowser
        '
        Me.FolderBrowser.Description = "Seleziona la cartella contenente le Patch da Installare"
        Me.FolderBrowser.ShowNewFolderButton = False
        '
        'grpOpzioni
        '
        Me.grpOpzioni.Location = New System.Drawing.Point(664, 16)
        Me.grpOpzioni.Name = "grpOpzioni"
        Me.grpOpzioni.Size = New System.Drawing.Size(152, 144)
        Me.grpOpzioni.TabIndex = 9
        Me.grpOpzioni.TabStop = False
        Me.grpOpzioni.Text = "Opzioni"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(672, 81)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(672, 136)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(674, 108)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(34, 8)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox4.TabIndex = 12
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(32, 161)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(24, 23)
        Me.PictureBox5.TabIndex = 13
        Me.PictureBox5.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(834, 523)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.grpInstall)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.grpVerify)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verifica Patch XP v3.7"
        Me.grpInstall.ResumeLayout(False)
        Me.grpVerify.ResumeLayout(False)
        CType(Me.dgtPatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dstPatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tblPatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
