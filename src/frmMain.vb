' Main window of a Windows XP patch checker and installer. On load it makes sure the program's
' registry key under HKLM\Software exists with default path, total and proxy values, then fills
' the Patch helper's lists from the patch folder and the drop-down from arrFileDrop. Verification
' asks Patch.MissingKB about known update numbers, collects the missing ones in tblPatch for the
' grid and writes a text log in LogVerify. Installation runs the selected local hotfix file, or
' all of them, one at a time and logs each success in LogInstall. The drop-down index is used to
' read arrFileOk, arrFileDrop, arrDescrizioneOk and arrLinkNew, so the drop-down must be refilled
' after every LoadArrayList.
Imports System.ComponentModel
Imports Microsoft.Win32

Public Class frmMain

    Public Sub New()
        MyBase.New()

        ' Visual styles are turned on before InitializeComponent so the controls created there
        ' pick them up.
        System.Windows.Forms.Application.EnableVisualStyles()

        System.Windows.Forms.Application.DoEvents()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere le istruzioni di inizializzazione dopo la chiamata a InitializeComponent()

    End Sub

#Region "Dichiarazione delle Variabili"

    'Dichiarazione di variabili Globali
    Dim intRegTotal As Integer
    ''' <summary>
    ''' Patch folder read from the registry Path value at load and passed to LoadArrayList and
    ''' PatchFound.
    ''' </summary>
    Dim strRegPath As String

    ''' <summary>
    ''' Shared helper whose lists and intTotalPatch are rebuilt by LoadArrayList followed by
    ''' UpdateArrayList, and read by the verify, install and selection handlers.
    ''' </summary>
    Dim Patch As New PatchXP
    ''' <summary>
    ''' Each log's sb is emptied at the start of its run, so the report forms show only the latest
    ''' verification or installation.
    ''' </summary>
    Dim LogVerify As New LogVerify
    Dim LogInstall As New LogInstall

#End Region

#Region "Eventi del Form"

    '---------------------------------------------------------------------------------------
    ' Evento Caricamento Form
    '---------------------------------------------------------------------------------------
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Verifica la presenza del Registro di sistema. 
        'Se non lo trova lo crea con alcune voci di base
        Dim regSoftware As RegistryKey = Registry.LocalMachine.OpenSubKey("Software", True)
        Dim regPatch As RegistryKey
        ' When the key is missing, OpenSubKey returns Nothing and the GetValue call throws, which
        ' sends control to the Catch that creates the key with defaults. When the key exists but
        ' Total is absent, CInt of Nothing gives 0 and no defaults are written.
        Try
            regPatch = regSoftware.OpenSubKey("PatchRalraRo")
            intRegTotal = CInt(regPatch.GetValue("Total"))
            strRegPath = CStr(regPatch.GetValue("Path"))
        Catch ex As Exception
            ' The key returned by CreateSubKey is closed at once and reopened writable to set the
            ' defaults: LastUpdate as fixed text, Total as the string "0", and Path as a Patch
            ' folder under the current directory, with a trailing backslash.
            regSoftware.CreateSubKey("PatchRalraRo").Close()
            regPatch = regSoftware.OpenSubKey("PatchRalraRo", True)
            regPatch.SetValue("LastUpdate", "28/08/2005")
            regPatch.SetValue("Total", "0")
            regPatch.SetValue("Path", Environment.CurrentDirectory & "\Patch\")
            strRegPath = Environment.CurrentDirectory & "\Patch\"
        End Try

        ' The key read above was opened read-only, so it is closed and reopened writable before
        ' the proxy check.
        regPatch.Close()
        Try
            regPatch = regSoftware.OpenSubKey("PatchRalraRo", True)
            ' When Proxy is absent, CStr gives Nothing and SetValue rejects a null value with an
            ' exception; that routes a missing proxy setting to the Catch, which writes all four
            ' proxy defaults. An existing value is just written back unchanged.
            Dim strProxy As String = CStr(regPatch.GetValue("Proxy"))
            regPatch.SetValue("Proxy", strProxy)
        Catch ex As Exception
            regPatch.Close()
            regPatch = regSoftware.OpenSubKey("PatchRalraRo", True)
            regPatch.SetValue("Autenticazione", "No")
            regPatch.SetValue("Porta", "")
            regPatch.SetValue("Proxy", "")
            regPatch.SetValue("Utilizzo Proxy", "Nessuno")
        End Try

        regPatch.Close()
        regSoftware.Close()

        ' When Patch.NotWindowsXP is True, every install and verify control is disabled and the patch
        ' list is not loaded. Only About, Exit and the Options and About menus stay usable.
        If Patch.NotWindowsXP = True Then
            lblVerify.ForeColor = Color.Red
            lblVerify.Text = "Il programma è utilizzabile unicamente sui Sistemi Operativi Microsoft© Windows XP™"
            lblPatch.ForeColor = Color.Red
            lblPatch.Text = "Il programma è utilizzabile unicamente sui Sistemi Operativi Microsoft© Windows XP™"
            btnSfoglia.Enabled = False
            btnInstalla.Enabled = False
            btnTutte.Enabled = False
            btnMSNew.Enabled = False
            btnReportInst.Enabled = False
            dropPatch.Enabled = False
            btnVerifica.Enabled = False
            btnMS.Enabled = False
            btnDownload.Enabled = False
            btnReportVerify.Enabled = False
            dgtPatch.Enabled = False
            mnuNew.Enabled = False
            mnuVerify.Enabled = False
            chkPatch.Enabled = False
            btnUpdate.Enabled = False
        Else

            'Carica la lista delle patch presenti nella cartella Patch
            Patch.LoadArrayList(strRegPath)
            Patch.UpdateArrayList()
            Dim myi As Integer
            For myi = 0 To Patch.arrFileDrop.Count - 1
                dropPatch.Items.Add(Patch.arrFileDrop(myi))
            Next

            ' PatchFound sets the label text and the install buttons and menus from intTotalPatch.
            PatchFound(strRegPath)
            btnVerifica.Focus()
        End If
    End Sub

#End Region

#Region "Elenco delle Subroutines"

    '---------------------------------------------------------------------------------------
    ' Riempimento DataTable tblPatch
    '---------------------------------------------------------------------------------------
    Private Sub AddRows(ByVal strPatch As String, ByVal strLink As String, ByVal strDownload As String)
        ' Column order matters: 0 holds the description, 1 the bulletin link read by btnMS_Click,
        ' 2 the download link read by btnDownload_Click.
        Dim newRow As DataRow
        newRow = dstPatch.Tables("tblPatch").NewRow()
        newRow(0) = strPatch
        newRow(1) = strLink
        newRow(2) = strDownload
        dstPatch.Tables("tblPatch").Rows.Add(newRow)
    End Sub

#End Region

#Region "Controlli sui vari Bottoni"

    '---------------------------------------------------------------------------------------
    ' Verifica delle Patch su questo Sistema
    '---------------------------------------------------------------------------------------
    Private Sub btnVerifica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerifica.Click
        ' Builds the list of missing updates in four passes: Patch.arrKBFile, the numbered entries
        ' under the registry key, two fixed updates, and, when chkPatch is unchecked, four
        ' optional SP2 updates. Every missing update gets a log line and a tblPatch row, and sets
        ' boolVerify to False.
        Me.Cursor = Cursors.WaitCursor

        ' Clearing the DataSet empties tblPatch, so the grid shows only this run's results.
        dstPatch.Clear()
        MenuEnabled(False)

        'Disabilita i controlli durante la Verifica
        If dropPatch.Items.Count > 0 Then
            dropPatch.Enabled = False
            dropPatch.Refresh()
        End If
        grpInstall.Enabled = False
        btnAbout.Enabled = False
        btnExit.Enabled = False
        chkPatch.Enabled = False
        btnUpdate.Enabled = False
        btnReportVerify.Enabled = False
        Dim boolCheck As Boolean = btnDownload.Enabled
        btnDownload.Enabled = False
        btnMS.Enabled = False

        ' Emptying the builder discards the previous log before the new header is written.
        LogVerify.sb.Remove(0, LogVerify.sb.Length)
        LogVerify.WriteLine("===========================")
        LogVerify.WriteLine("Log verifica Patch del: " & Now)
        LogVerify.WriteLine("===========================" & vbCrLf)

        If chkPatch.CheckState = CheckState.Checked Then
            LogVerify.WriteLine("Attenzione: Sono state verificate solo le Patch per le quali è stato rilasciato il Bollettino Microsoft")
            LogVerify.WriteLine("-------------------------------------------------------------------------------------------------------------------" & vbCrLf)
        End If

        ' Stays True only if no pass finds a missing update; it chooses the green or red result
        ' further down.
        Dim boolVerify As Boolean = True

        'Esegue il confronto con l'Array per verificare le Patch da Installare
        If Patch.MissingServicePack2 = True Then
            lblVerify.ForeColor = Color.Red
            lblVerify.Text = "Non risulta installato il Service Pack 2 !!"
            MsgBox("Non risulta installato il Service Pack 2 !!     " & vbCrLf & _
                    "Procedere all'installazione...     " & vbCrLf & _
                    "Verifica annullata", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Service Pack 2")
            Me.Cursor = Cursors.Default
            btnVerifica.Enabled = False
            If dropPatch.Items.Count > 0 Then
                dropPatch.Enabled = True
            End If
            chkPatch.Enabled = True
            MenuEnabled(True)
            grpInstall.Enabled = True
            btnAbout.Enabled = True
            btnExit.Enabled = True
            btnUpdate.Enabled = True
        Else

            Dim i As Integer
            Dim iReg As Integer

            Dim numKB As String

            ' arrKBFile, arrDescrizione, arrLink and arrDownload share index i; UBound gives the
            ' last index of arrKBFile.
            For i = 0 To UBound(Patch.arrKBFile)
                ' Characters 10 to 17 of the file name are taken as the KB number: for
                ' WindowsXP-KB893066-x86-ITA.exe the ten characters of WindowsXP- are skipped and
                ' KB893066 remains.
                numKB = Patch.arrKBFile(i).Substring(10, 8)
                If Patch.MissingKB(numKB) = True Then
                    LogVerify.WriteMissing(Patch.arrKBFile(i).Substring(10, 8), Patch.arrDescrizione(i), Patch.arrLink(i))
                    boolVerify = False
                    AddRows(Patch.arrDescrizione(i), Patch.arrLink(i), Patch.arrDownload(i))
                End If
            Next

            ' Verifica quali Patch sono presenti e lo confronta con l'Array delle Patch scaricabili
            Dim regSoftware As RegistryKey
            Dim regPatch As RegistryKey
            Dim regSubKey As RegistryKey

            regSoftware = Registry.LocalMachine.OpenSubKey("Software", True)
            regPatch = regSoftware.OpenSubKey("PatchRalraRo")
            ' Total says how many numbered subkeys, named 1 up to Total, hold further updates to
            ' check.
            iReg = CInt(regPatch.GetValue("Total"))

            If iReg >= 1 Then

                'Dichiara un ArrayList che memorizzerà le patch già installate nel sistema
                Dim arrPatch As New ArrayList
                Dim arrDescrizione As New ArrayList
                Dim arrLink As New ArrayList
                Dim arrDownload As New ArrayList
                Dim strKey As String

                ' A failing entry, such as a missing numbered subkey, stops the loop and shows the
                ' error, but the entries read before it are still compared below. The Finally
                ' closes both keys either way; the Else branch closes them when Total is below 1.
                Try
                    For i = 1 To iReg
                        'Recupera il nome della patch del registro di sistema, rimuove l'estensione .exe dal nome e
                        'aggiunge il nome nell'Array
                        regSubKey = regPatch.OpenSubKey(CStr(i))
                        strKey = CStr(regSubKey.GetValue("name"))
                        ' Only the first eight characters of name are kept, so KB893066.exe
                        ' becomes KB893066, the same form the first pass passes to MissingKB.
                        strKey = strKey.Substring(0, 8)
                        arrPatch.Add(strKey)
                        arrDescrizione.Add(regSubKey.GetValue("description"))
                        arrLink.Add(regSubKey.GetValue("link"))
                        arrDownload.Add(regSubKey.GetValue("download"))
                        regSubKey.Close()
                    Next
                Catch ex As Exception
                    MsgBox("Si è verificato il seguente errore: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Errore")
                Finally
                    regPatch.Close()
                    regSoftware.Close()
                End Try

                'Esegue il confronto delle patch presenti con quelle rese disponibili dall'autore
                Dim itPatch As String
                ' The four lists were filled together, so index i addresses the same registry
                ' entry in each.
                For i = 0 To arrPatch.Count - 1
                    itPatch = CStr(arrPatch(i))
                    If Patch.MissingKB(itPatch) = True Then
                        LogVerify.WriteMissing(itPatch, CStr(arrDescrizione(i)), CStr(arrLink(i)))
                        boolVerify = False
                        AddRows(CStr(arrDescrizione(i)), CStr(arrLink(i)), CStr(arrDownload(i)))
                    End If
                Next

            Else
                regPatch.Close()
                regSoftware.Close()
            End If

            ' These two updates are checked whatever the state of chkPatch.
            If Patch.MissingKB("KB893066") = True Then
                LogVerify.WriteMissing("KB893066", "MS05-019 - Alcune vulnerabilità in TCP/IP possono consentire l'esecuzione di codice in modalità remota e la negazione del servizio (893066)", "http://www.microsoft.com/italy/technet/security/bulletin/ms05-019.mspx")
                boolVerify = False
                AddRows("MS05-019 - Alcune vulnerabilità in TCP/IP possono consentire l'esecuzione di codice in modalità remota e la negazione del servizio (893066)", _
                    "http://www.microsoft.com/italy/technet/security/bulletin/ms05-019.mspx", _
                    "http://download.microsoft.com/download/4/6/0/460cdd8d-895b-475a-a740-6a42df851c8b/WindowsXP-KB893066-v2-x86-ITA.exe")
            End If

            'Aggiornamento per Windows Installer 3.1 Redistributable (v2) - Italiano (KB893803v2)
            If Patch.MissingKB("KB893803v2") = True Then
                LogVerify.WriteMissing("KB893803v2", "Windows Installer 3.1 Redistributable (v2) - Italiano", "http://www.microsoft.com/downloads/details.aspx?FamilyID=889482fc-5f56-4a38-b838-de776fd4138c&displaylang=it")
                boolVerify = False
                AddRows("Windows Installer 3.1 Redistributable (v2) - Italiano", _
                    "http://www.microsoft.com/downloads/details.aspx?FamilyID=889482fc-5f56-4a38-b838-de776fd4138c&displaylang=it", _
                    "http://www.microsoft.com/downloads/details.aspx?FamilyID=889482fc-5f56-4a38-b838-de776fd4138c&displaylang=it")
            End If


            ' Unchecked means the optional SP2 updates are checked too; checked limits the run to
            ' updates with a bulletin, as the log header written above states.
            If chkPatch.CheckState = CheckState.Unchecked Then
                'Dichiarazione degli Array per le Patch Facoltative del SP2
                Dim arrKBSP2() As String = {"KB887742", "KB886185", "KB898461", "KB894391"}
                Dim arrDescrizioneSP2() As String = {"Il messaggio di errore ""Stop 0x05 (INVALID_PROCESS_ATTACH_ATTEMPT)"" viene visualizzato in Windows XP Service Pack 2 o Windows Server 2003 (887742)", _
                                        "Aggiornamento critico per l'ambito ""Solo la rete (subnet) locale"" di Windows Firewall in Windows XP Service Pack 2 (886185)", _
                                        "Installazione di una copia permanente del programma di installazione del pacchetto di aggiornamenti per Windows versione 6.1.22.4 da parte dell'aggiornamento software 898461 (898461)", _
                                        "Una volta installato l'aggiornamento della protezione MS05-012, i nomi dei file di allegati DBCS non vengono visualizzati nei messaggi di posta elettronica in RTF ed è possibile che venga visualizzato un messaggio di errore di processo host generico (894391)"}

                Dim arrLinkSP2() As String = {"http://support.microsoft.com/?scid=kb%3Bit%3B887742&x=5&y=11", _
                                        "http://support.microsoft.com/default.aspx?scid=kb;it;886185", _
                                        "http://support.microsoft.com/default.aspx?scid=kb;it;898461", _
                                        "http://support.microsoft.com/kb/894391"}

                Dim arrDownloadSP2() As String = {"http://www.microsoft.com/downloads/details.aspx?displaylang=it&FamilyID=D96EDB1C-79F0-443B-AC96-8B5DCA23F395", _
                                        "http://download.microsoft.com/download/a/6/5/a6568b83-298e-43a6-afae-348ea983261d/WindowsXP-KB886185-x86-ita.exe", _
                                        "http://www.microsoft.com/downloads/details.aspx?displaylang=it&FamilyID=50C334E1-9A67-4B99-A65A-069B79267856", _
                                        "http://download.microsoft.com/download/1/b/6/1b6b639c-db24-4fb1-9c82-c8f84d7167b2/WindowsXP-KB894391-x86-ITA.exe"}

                'Controlla se sono presenti le patch facoltative del Service Pack 2
                Dim strSP2 As String

                ' The bound 3 matches the four entries of each parallel array; adding an entry
                ' means raising it.
                For i = 0 To 3
                    strSP2 = arrKBSP2(i)
                    If Patch.MissingKB(strSP2) = True Then
                        LogVerify.WriteMissing(strSP2, arrDescrizioneSP2(i), arrLinkSP2(i))
                        boolVerify = False
                        AddRows(arrDescrizioneSP2(i), arrLinkSP2(i), arrDownloadSP2(i))
                    End If
                Next

            End If

            'Visualizza il messaggio che dev'essere scaricata ed installata la patch
            If boolVerify = True Then
                lblVerify.ForeColor = Color.Green
                lblVerify.Text = "Nessuna Patch mancante in questo Sistema"
                LogVerify.WriteLine("----------------------------------------------------")
                LogVerify.WriteLine("Nessuna Patch mancante in questo Sistema")
                LogVerify.WriteLine("----------------------------------------------------")
                btnMS.Enabled = False
                btnDownload.Enabled = False
                btnReportVerify.Enabled = True
                mnuMS.Enabled = False
                mnuDownload.Enabled = False
            Else
                lblVerify.ForeColor = Color.Red
                lblVerify.Text = "Clicca sula riga, quindi sul bottone MS-Bulletin per la pagina Web dell'aggiornamento; sul bottone Download per scaricare la Patch"
                LogVerify.WriteLine("----------------------------")
                LogVerify.WriteLine("Fine Log verifica Patch")
                LogVerify.WriteLine("----------------------------")
                btnMS.Enabled = True
                btnDownload.Enabled = True
                btnReportVerify.Enabled = True
                mnuMS.Enabled = True
                mnuDownload.Enabled = True
            End If

            'Riabilita i controlli al termine della Verifica
            If dropPatch.Items.Count > 0 Then
                dropPatch.Enabled = True
            End If
            grpInstall.Enabled = True
            btnAbout.Enabled = True
            btnExit.Enabled = True
            MenuEnabled(True)
            chkPatch.Enabled = True
            mnuLogVerify.Enabled = True
            btnUpdate.Enabled = True
            Me.Cursor = Cursors.Default
        End If
    End Sub

    '---------------------------------------------------------------------------------------
    ' Installazione da Hotfix Singola
    '---------------------------------------------------------------------------------------
    Private Sub btnInstalla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstalla.Click
        ' Without a selection, SelectedIndex is -1 and every Patch list lookup below would fail,
        ' so the handler stops here.
        If dropPatch.SelectedItem Is Nothing Then
            MsgBox("Selezionare una Patch dell'elenco     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Installa Patch")
            Exit Sub
        End If

        ' The install log is emptied so the report shows only this installation.
        LogInstall.sb.Remove(0, LogInstall.sb.Length)
        LogInstall.WriteLine("===========================")
        LogInstall.WriteLine("Log Installa Patch del: " & Now)
        LogInstall.WriteLine("===========================" & vbCrLf)
        Me.Cursor = Cursors.WaitCursor
        ' The form shows the wait cursor while btnMSNew and btnExit keep the arrow.
        btnMSNew.Cursor = Cursors.Arrow
        btnExit.Cursor = Cursors.Arrow
        Debug.Write("File lanciato: " & Patch.arrFileOk(dropPatch.SelectedIndex) & vbCrLf)

        'Installazione da Hotfix Singola
        Dim strText As String = lblPatch.Text
        Dim boolTutte As Boolean
        ' Controls are disabled before the installer starts because the wait loop calls DoEvents,
        ' which would otherwise let clicks start another install or a verification meanwhile.
        Try
            prbPatch.Minimum = 0
            prbPatch.Maximum = 10
            prbPatch.Visible = True
            prbPatch.Value = 1
            prbPatch.Focus()
            'Disabilita i controlli durante l'installazione
            MenuEnabled(False)
            lblDescrizione.ForeColor = Color.Green
            dropPatch.Enabled = False
            grpVerify.Enabled = False
            btnAbout.Enabled = False
            btnExit.Enabled = False
            btnSfoglia.Enabled = False
            btnMSNew.Enabled = False
            btnInstalla.Enabled = False
            btnUpdate.Enabled = False
            ' boolTutte records whether install-all was enabled, so the Finally re-enables it only
            ' then; PatchFound keeps it off when only one patch exists.
            If btnTutte.Enabled = True Then
                boolTutte = True
                btnTutte.Enabled = False
            End If
            chkPatch.Enabled = False
            btnReportInst.Enabled = False
            ' The bar runs on a fixed 0 to 10 scale: 1 at start, 3 once the controls are off, 5
            ' after the launch, and 10 on success.
            prbPatch.Value = 3
            'Installazione della patch selezionata
            Dim strPatch As String = CStr(Patch.arrFileDrop(dropPatch.SelectedIndex))
            lblPatch.Text = "Installazione in corso di " & strPatch
            ' Process.Start returns at once; the loop below polls HasExited every 100 ms while
            ' DoEvents keeps the window painting.
            Dim HotFix As Process = Process.Start(CStr(Patch.arrFileOk(dropPatch.SelectedIndex)), "/q /z")
            prbPatch.Value = 5
            Me.Refresh()
            Do While HotFix.HasExited = False
                Application.DoEvents()
                System.Threading.Thread.Sleep(100)
            Loop
            ' 3010 is the installer's "done, restart needed"; any other non-zero code is a failure.
            If HotFix.ExitCode <> 0 And HotFix.ExitCode <> 3010 Then Throw New Exception("installazione di " & strPatch & " non riuscita (codice " & HotFix.ExitCode & ")")
            prbPatch.Value = 10
            ' Only a successful exit reaches the log entry and the restart dialog; any other exit
            ' code jumps to the Catch and appears in the message.
            LogInstall.WriteInstall(strPatch, CStr(Patch.arrDescrizioneOk(dropPatch.SelectedIndex)), CStr(Patch.arrLinkNew(dropPatch.SelectedIndex)))
            LogInstall.WriteLine("----------------------------")
            LogInstall.WriteLine("Fine Log Installa Patch")
            LogInstall.WriteLine("----------------------------")
            btnReportInst.Enabled = True
            mnuLogInstall.Enabled = True
            Me.Cursor = Cursors.Default
            ' frmRestart is modal, so the Finally's restore runs only after it is closed.
            Dim objReboot As New frmRestart
            objReboot.lblInstall.Text = "Installazione di " & strPatch & " completata correttamente"
            objReboot.ShowDialog()
        Catch ex As Exception
            MsgBox("Si è verificato il seguente errore: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Errore")
            Me.Cursor = Cursors.Default
        Finally
            MenuEnabled(True)
            dropPatch.Enabled = True
            prbPatch.Visible = False
            btnInstalla.Enabled = True
            btnMSNew.Enabled = True
            If boolTutte = True Then btnTutte.Enabled = True
            ' Clearing the selection raises SelectedIndexChanged, whose handler returns at once
            ' when nothing is selected.
            dropPatch.SelectedItem = Nothing
            lblDescrizione.ForeColor = SystemColors.ActiveCaption
            lblDescrizione.Text = ""
            grpVerify.Enabled = True
            btnAbout.Enabled = True
            btnExit.Enabled = True
            btnSfoglia.Enabled = True
            chkPatch.Enabled = True
            btnUpdate.Enabled = True
            lblPatch.Text = strText
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    ' Installazione di Tutte le Patch
    '---------------------------------------------------------------------------------------
    Private Sub btnTutte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTutte.Click
        ' Installs every file in arrFileOk in list order, taking the name and description from the
        ' same index in arrFileDrop and arrDescrizioneOk, and stops at the first failure.
        LogInstall.sb.Remove(0, LogInstall.sb.Length)
        LogInstall.WriteLine("===========================")
        LogInstall.WriteLine("Log Installa Patch del: " & Now)
        LogInstall.WriteLine("===========================" & vbCrLf)
        Me.Cursor = Cursors.WaitCursor
        dropPatch.Refresh()
        btnMSNew.Cursor = Cursors.Arrow
        btnExit.Cursor = Cursors.Arrow
        'Installazione di Tutte le patch
        Dim boolTutte As Boolean
        Dim strText As String = lblPatch.Text
        Try
            prbPatch.Minimum = 0
            ' Ten bar units per patch. With 4 patches, Maximum is 40 and intStep is 40 \ 4 = 10.
            prbPatch.Maximum = Patch.arrFileOk.Count * 10
            prbPatch.Visible = True
            prbPatch.Value = 1
            prbPatch.Focus()
            'Disabilita i controlli durante l'installazione
            MenuEnabled(False)
            dropPatch.SelectedItem = Nothing
            dropPatch.Enabled = False
            grpVerify.Enabled = False
            btnMSNew.Enabled = False
            btnAbout.Enabled = False
            btnExit.Enabled = False
            btnSfoglia.Enabled = False
            btnInstalla.Enabled = False
            btnUpdate.Enabled = False
            If btnTutte.Enabled = True Then
                boolTutte = True
                btnTutte.Enabled = False
            End If
            chkPatch.Enabled = False
            btnReportInst.Enabled = False
            prbPatch.Value = 3
            Dim myi As Int32, intStep As Int32
            Dim strPatch As String
            intStep = prbPatch.Maximum \ Patch.arrFileOk.Count
            For myi = 0 To Patch.arrFileOk.Count - 1
                strPatch = CStr(Patch.arrFileDrop(myi))
                lblPatch.Text = "Installazione in corso di " & strPatch & " ( " & (myi + 1).ToString & " di " & Patch.intTotalPatch.ToString & " )"
                lblDescrizione.ForeColor = Color.Green
                lblDescrizione.Text = CStr(Patch.arrDescrizioneOk(myi))
                Dim HotFix As Process = Process.Start(CStr(Patch.arrFileOk(myi)), "/q /z")
                Me.Refresh()
                Do While HotFix.HasExited = False
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(100)
                Loop
                ' A failure leaves the earlier patches logged, skips the rest and goes to the
                ' Catch, so the closing log lines are not written.
                If HotFix.ExitCode <> 0 And HotFix.ExitCode <> 3010 Then Throw New Exception("installazione di " & strPatch & " non riuscita (codice " & HotFix.ExitCode & ")")
                ' On the first patch the bar still holds the starting 3, so it is set to intStep and
                ' not incremented. With 4 patches the values go 10, 20, 30, 40 and end exactly at
                ' Maximum.
                If prbPatch.Value = 3 Then
                    prbPatch.Value = intStep
                    Debug.Write("Valore ProgressBar: " & prbPatch.Value.ToString & vbCrLf)
                Else
                    prbPatch.Value = prbPatch.Value + intStep
                    Debug.Write("Valore ProgressBar: " & prbPatch.Value.ToString & vbCrLf)
                End If
                ' Each patch is logged only after its installer exited successfully.
                LogInstall.WriteInstall(strPatch, CStr(Patch.arrDescrizioneOk(myi)), CStr(Patch.arrLinkNew(myi)))
            Next
            LogInstall.WriteLine("----------------------------")
            LogInstall.WriteLine("Fine Log Installa Patch")
            LogInstall.WriteLine("----------------------------")

            ' The restart dialog comes before the report button is enabled, since ShowDialog
            ' blocks until it is closed.
            Dim objReboot As New frmRestart
            objReboot.lblInstall.Text = "Installazione delle Patch completata correttamente"
            objReboot.ShowDialog()
            btnReportInst.Enabled = True
            mnuLogInstall.Enabled = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox("Si è verificato il seguente errore: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Errore")
            Me.Cursor = Cursors.Default
            ' Exit Sub still runs the Finally, so the controls are restored after an error as
            ' well.
            Exit Sub
        Finally
            MenuEnabled(True)
            dropPatch.Enabled = True
            prbPatch.Visible = False
            btnInstalla.Enabled = True
            btnMSNew.Enabled = True
            If boolTutte = True Then btnTutte.Enabled = True
            grpVerify.Enabled = True
            btnAbout.Enabled = True
            btnExit.Enabled = True
            btnSfoglia.Enabled = True
            chkPatch.Enabled = True
            lblDescrizione.ForeColor = SystemColors.ActiveCaption
            lblDescrizione.Text = ""
            lblPatch.Text = strText
            btnUpdate.Enabled = True
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    ' Apre la pagina Microsoft che descrive il bollettino di sicurezza
    '---------------------------------------------------------------------------------------
    Private Sub btnMSNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMSNew.Click
        If dropPatch.SelectedItem Is Nothing Then
            MsgBox("Selezionare una Patch dell'elenco     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Installa Patch")
            Exit Sub
        End If

        ' The selected patch's arrLinkNew address is handed to the shell, which opens a web
        ' address in the default browser.
        Dim strWeb As String = CStr(Patch.arrLinkNew(dropPatch.SelectedIndex))
        Process.Start(strWeb)
    End Sub

    Private Sub btnReportInst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportInst.Click
        ' The report form gets a copy of LogInstall's current text.
        Dim objRptInstall As New frmRptInstall
        objRptInstall.txtReport.Text = LogInstall.sb.ToString()
        objRptInstall.ShowDialog()
    End Sub

#End Region

#Region "Controlli sui menu sopra i Bottoni"

    Private Sub btnMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMS.Click
        'Apre il link della pagina Microsoft
        Dim strWeb As String = CStr(dgtPatch.Item(dgtPatch.CurrentRowIndex, 1))
        Process.Start(strWeb)
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        'Apre il link per scaricare la patch
        Dim strWeb As String = CStr(dgtPatch.Item(dgtPatch.CurrentRowIndex, 2))
        Process.Start(strWeb)
    End Sub

    Private Sub btnReportVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportVerify.Click
        Dim objRptVerify As New frmRptVerify
        ' The report form gets the text of the latest verification log.
        objRptVerify.txtReport.Text = LogVerify.sb.ToString()
        objRptVerify.ShowDialog()
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        'Esegue l'aggiornamento dell'elenco delle Patch
        Dim objUpdate As New frmUpdate
        objUpdate.ShowDialog()

        Dim myi As Integer
        Dim regSoftware As RegistryKey = Registry.LocalMachine.OpenSubKey("Software")
        Dim regPatch As RegistryKey
        regPatch = regSoftware.OpenSubKey("PatchRalraRo")
        Dim strPath As String = CStr(regPatch.GetValue("Path"))
        regPatch.Close()
        regSoftware.Close()

        ' The text and description are cleared together with the items, so no entry from the old
        ' list stays visible.
        dropPatch.Text = ""
        lblDescrizione.Text = ""
        dropPatch.Items.Clear()
        Patch.LoadArrayList(strPath)
        Patch.UpdateArrayList()
        For myi = 0 To Patch.arrFileDrop.Count - 1
            dropPatch.Items.Add(Patch.arrFileDrop(myi))
        Next

        PatchFound(strPath)
    End Sub

    '---------------------------------------------------------------------------------------
    ' Visita al Sito RalraRo.it
    '---------------------------------------------------------------------------------------
    Private Sub picLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogo.Click
        ' The fixed address opens in the default browser through the shell.
        Dim strWeb As String = "http://www.ralraro.example/"
        Process.Start(strWeb)
    End Sub

    '---------------------------------------------------------------------------------------
    ' Uscita dal programma
    '---------------------------------------------------------------------------------------
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' frmMain_Closing asks for confirmation, so the question is asked once.
        Me.Close()
    End Sub

#End Region

#Region "Eventi dei Controlli"

    '---------------------------------------------------------------------------------------
    ' Evento del DataGrid per la Selezione dei dati
    '---------------------------------------------------------------------------------------
    Private Sub dgtPatch_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgtPatch.MouseUp
        ' Clicking any cell selects its whole row, so the row whose links btnMS and btnDownload
        ' read is highlighted.
        Dim point As New Point(e.X, e.Y)
        Dim ht As DataGrid.HitTestInfo = Me.dgtPatch.HitTest(point)
        If ht.Type = DataGrid.HitTestType.Cell Then
            Me.dgtPatch.Select(ht.Row)
        End If
    End Sub

#End Region

#Region "Eventi della ComboBox"

    '---------------------------------------------------------------------------------------
    ' Al cambio di selezione del Drop visualizza la Descrizione
    '---------------------------------------------------------------------------------------
    Private Sub dropPatch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dropPatch.SelectedIndexChanged
        ' Clearing the selection, as both install handlers do, raises this event with nothing
        ' selected; returning then avoids reading arrDescrizioneOk at index -1.
        If dropPatch.SelectedItem Is Nothing Then Exit Sub
        lblDescrizione.Text = CStr(Patch.arrDescrizioneOk(dropPatch.SelectedIndex))
        btnInstalla.Focus()
    End Sub

#End Region

#Region "Visibilità Spazi del Form"

    '---------------------------------------------------------------------------------------
    ' Abilita o disabilita il Menu in base a boolEnabled
    '---------------------------------------------------------------------------------------
    Private Sub MenuEnabled(ByVal boolEnabled As Boolean)
        ' Used in pairs: each long operation passes False at its start and True at its end.
        mnuNew.Enabled = boolEnabled
        mnuVerify.Enabled = boolEnabled
        mnuOptions.Enabled = boolEnabled
        mnuAbout.Enabled = boolEnabled
    End Sub

    Private Sub DisablemnuInstall()
        ' Called from PatchFound when no patch is found. PatchFound turns the install, install-all
        ' and page entries back on when patches appear, while mnuLogInstall is turned on only
        ' after a finished install.
        mnuInstall.Enabled = False
        mnuInstallAll.Enabled = False
        mnuMSNew.Enabled = False
        mnuLogInstall.Enabled = False
    End Sub

#End Region

#Region "Eventi nuovi"

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        ' The splash form is reused as the about box: its time label and timer are turned off and
        ' its exit button shown before it opens modally.
        Dim frmSplash As New frmSplash
        frmSplash.lblTime.Visible = False
        frmSplash.btnExit.Visible = True
        frmSplash.Timer.Enabled = False
        frmSplash.ShowDialog()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Selezione della cartella Patch
    '---------------------------------------------------------------------------------------
    Private Sub btnSfoglia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSfoglia.Click

        ' Lets the user pick the patch folder, stores it as Path and rebuilds the lists and
        ' drop-down from it.
        Dim intCmp As Integer
        Dim strPath As String

        Dim regSoftware As RegistryKey = Registry.LocalMachine.OpenSubKey("Software")
        Dim regPatch As RegistryKey
        Try
            regPatch = regSoftware.OpenSubKey("PatchRalraRo")
            strPath = CStr(regPatch.GetValue("Path"))
        Catch ex As Exception
            MsgBox("Si è verificato il seguente errore: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Errore")
            regPatch.Close()
            regSoftware.Close()
        Finally
            regPatch.Close()
            regSoftware.Close()
        End Try

        ' The dialog result is not checked; the stored path changes only when the chosen folder
        ' differs from it.
        FolderBrowser.SelectedPath = strPath
        FolderBrowser.ShowDialog()
        ' A backslash is appended so the new path ends the same way as the default written at
        ' load.
        If strPath <> FolderBrowser.SelectedPath Then strPath = FolderBrowser.SelectedPath & "\"
        Debug.Write("Dopo selezione Path: " & strPath)
        ' Path is written back even when it is unchanged. The parent key is opened read-only, but
        ' the subkey itself is opened writable, which is what SetValue needs.
        Try
            regSoftware = Registry.LocalMachine.OpenSubKey("Software")
            regPatch = regSoftware.OpenSubKey("PatchRalraRo", True)
            regPatch.SetValue("Path", strPath)
        Catch ex As Exception
            MsgBox("Si è verificato il seguente errore: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Errore")
            regPatch.Close()
            regSoftware.Close()
        Finally
            regPatch.Close()
            regSoftware.Close()
        End Try

        Debug.Write("Path selezionato: " & strPath & vbCrLf)

        ' The same rebuild sequence as at load: load, update, then refill the drop-down in
        ' arrFileDrop order.
        Patch.LoadArrayList(strPath)
        Patch.UpdateArrayList()
        dropPatch.Text = ""
        lblDescrizione.Text = ""
        dropPatch.Items.Clear()
        For intCmp = 0 To Patch.arrFileDrop.Count - 1
            dropPatch.Items.Add(Patch.arrFileDrop(intCmp))
        Next

        PatchFound(strPath)
    End Sub

    '---------------------------------------------------------------------------------------
    ' Messaggi nella label in base ai parametri restituiti
    '---------------------------------------------------------------------------------------
    Private Sub PatchFound(ByVal strPath As String)
        ' Three cases from intTotalPatch: 0 disables all install controls and menus, 1 enables
        ' single install with the singular label, and more than 1 also enables install-all; for
        ' example, 3 gives "3 Patch trovate in" followed by the folder.
        If Patch.intTotalPatch = 0 Then
            lblPatch.ForeColor = Color.Red
            lblPatch.Text = "Nessuna Patch disponibile in " & strPath
            DisablemnuInstall()
            dropPatch.Enabled = False
            btnInstalla.Enabled = False
            btnTutte.Enabled = False
            btnMSNew.Enabled = False
        Else
            lblPatch.ForeColor = Color.Green
            dropPatch.Enabled = True
            btnInstalla.Enabled = True
            btnMSNew.Enabled = True
            mnuInstall.Enabled = True
            mnuMSNew.Enabled = True
            If Patch.intTotalPatch > 1 Then
                lblPatch.Text = Patch.intTotalPatch.ToString & " Patch trovate in " & strPath
                btnTutte.Enabled = True
                mnuInstallAll.Enabled = True
            Else
                lblPatch.Text = Patch.intTotalPatch.ToString & " Patch trovata in " & strPath
                btnTutte.Enabled = False
                mnuInstallAll.Enabled = False
            End If
        End If
    End Sub

#End Region

#Region "Chiusura applicazione"

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' Runs for every close, whether from btnExit, mnuExit or the window's close box, so the
        ' confirmation lives in one place.
        Beep()
        Dim intUscita As MsgBoxResult = MsgBox("Uscire da Verifica Patch XP ?     ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Uscita")
        ' Answering No cancels the close, so the window stays open. Yes lets the close go on and the
        ' program ends with its main form; Application.Exit here would raise Closing again.
        If intUscita <> MsgBoxResult.Yes Then
            e.Cancel = True
        End If
    End Sub

#End Region

#Region "Controlli sulle voci del Menu"
    Private Sub mnuInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInstall.Click
        ' Menu items forward to the button handlers with Nothing for sender and e; those handlers
        ' never read their arguments, so the effect is the same as a click.
        btnInstalla_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuInstallAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInstallAll.Click
        btnTutte_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuMSNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMSNew.Click
        btnMSNew_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuLogInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogInstall.Click
        btnReportInst_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuStartVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStartVerify.Click
        btnVerifica_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMS.Click
        btnMS_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownload.Click
        btnDownload_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuLogVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogVerify.Click
        btnReportVerify_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdate.Click
        btnUpdate_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        btnExit_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo.Click
        btnAbout_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuSfoglia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSfoglia.Click
        btnSfoglia_Click(Nothing, Nothing)
    End Sub

#End Region

    Private Sub chkPatch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPatch.CheckedChanged
        ' Green when checked, which limits verification to updates with a bulletin; red when
        ' unchecked, when the optional SP2 updates are included too.
        If chkPatch.CheckState = CheckState.Checked Then
            chkPatch.ForeColor = Color.Green
        Else
            chkPatch.ForeColor = Color.Red
        End If
    End Sub


End Class
