Option Strict Off
Option Explicit On
Imports System.Net
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Public Class frmUpdate
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	''' <summary>
	''' Closes the form without touching the registry or the network.
	''' </summary>
	Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click

		Me.Close()
	End Sub

	''' <summary>
	''' Reads the proxy settings from the registry on every click, builds a proxy from them, runs
	''' the whole update through UpdateRegistryPatch and then calls Patch.UpdateArrayList, which
	''' runs whether the update succeeded or stopped early.
	''' </summary>
	Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click


		Dim myProxy As System.Net.WebProxy
		' Disabling all three buttons first matters because UpdateRegistryPatch calls
		' Application.DoEvents, which could otherwise let a second click start another update on
		' top of the running one.
		prbPatch.Value = 0
		btnDownload.Enabled = False
		btnAnnulla.Enabled = False
		btnProxy.Enabled = False

		Dim Patch As New PatchXP

		' APERTURA CHIAVE DI REGISTRO
		Dim regPatch As Microsoft.Win32.RegistryKey
		Dim regSoftware As Microsoft.Win32.RegistryKey

		regSoftware = Registry.LocalMachine.OpenSubKey("Software")
		' The PatchRalraRo key must already exist. OpenSubKey returns Nothing for a missing key,
		' and nothing here checks for that before the GetValue calls.
		regPatch = regSoftware.OpenSubKey("PatchRalraRo")

		Dim strUtilizzo As String
		Dim strProxyPort As String
		Dim strPortNumber As String
		Dim strUserPassword As String
		Dim strUserName As String
		Dim strUseAuth As String

		strUtilizzo = regPatch.GetValue("Utilizzo Proxy")
		strUseAuth = regPatch.GetValue("Autenticazione")
		strProxyPort = regPatch.GetValue("Proxy")
		strPortNumber = regPatch.GetValue("Porta")
		regPatch.Close()
		regSoftware.Close()

		' Joins host and port into the address form WebProxy accepts; for example, Proxy
		' "proxyhost" and Porta "8080" give "proxyhost:8080".
		strProxyPort = strProxyPort & ":" & strPortNumber

		' myProxy is assigned only in the "Personalizzato" mode and stays Nothing for every other
		' mode. UpdateRegistryPatch ignores it when the mode is "Nessuno".
		If strUtilizzo = "Personalizzato" Then
			If strUseAuth = "Sì" Then

				Dim frmAuthProxy As New frmAuthProxy

				' The dialog is modal, so the two text boxes are read only after it closes. They
				' are read however the dialog was closed.
				frmAuthProxy.ShowDialog()
				strUserName = frmAuthProxy.txtUserName.Text
				strUserPassword = frmAuthProxy.txtPassword.Text
				Dim authProxy As NetworkCredential = New NetworkCredential(strUserName, strUserPassword)
				' True makes local addresses bypass the proxy, and Nothing means no extra bypass
				' list; the typed credentials answer the proxy's authentication challenge.
				myProxy = New WebProxy(strProxyPort, True, Nothing, authProxy)

			Else
				myProxy = New WebProxy(strProxyPort, True)
			End If
		End If

		' strUtilizzo is passed along so every request in UpdateRegistryPatch picks its proxy by
		' the same rule.
		UpdateRegistryPatch(strUtilizzo, myProxy)
		Patch.UpdateArrayList()

	End Sub

	''' <summary>
	''' Downloads the patch list seven times: once to count the "name" elements and write the
	''' totals, then once per tag (name, file, dimension, description, link, download). Each tag
	''' pass copies that tag's text into numbered registry subkeys 1 to i. Any network or parse
	''' failure shows a message, resets the buttons and returns at once. Values already written by
	''' earlier passes stay in the registry.
	''' </summary>
	Private Sub UpdateRegistryPatch(ByVal strUtilizzo As String, ByVal myProxy As System.Net.WebProxy)

		Dim regTmpKeyWrite As Microsoft.Win32.RegistryKey
		Dim i As Integer
		Dim Totale As Integer
		Dim NewTotale As Integer
		Dim nItem As Integer

		Dim wrRequest As WebRequest = WebRequest.Create("http://www.patchupdate.example/servizi/patch/patch.xml")
		' Timeout is in milliseconds, so each request waits at most ten seconds.
		wrRequest.Timeout = 10000

		Dim wResponse As WebResponse
		Dim ReceiveStream As Stream
		Dim NomeTag As String
		Dim regPatch As Microsoft.Win32.RegistryKey
		Dim regSoftware As Microsoft.Win32.RegistryKey

		' "Nessuno" selects the empty proxy, which connects directly even if a system proxy is
		' configured.
		If strUtilizzo = "Nessuno" Then
			wrRequest.Proxy = GlobalProxySelection.GetEmptyWebProxy
		Else
			wrRequest.Proxy = myProxy
		End If

		' CONTROLLO STATO SERVER

		lblStatus.ForeColor = Color.Black
		lblStatus.Text = "Controllo del file sul Server"
		lblStatus.Refresh()
		' The request below is synchronous, so DoEvents is the only chance for the label to
		' repaint before the UI blocks.
		Application.DoEvents()

		prbPatch.Value = 2

		Try

			' Get the response 
			wResponse = wrRequest.GetResponse()

			' Get the response stream 
			ReceiveStream = wResponse.GetResponseStream()

			Dim xmlReceive As XmlTextReader
			xmlReceive = New XmlTextReader(ReceiveStream)
			' With no resolver the parser fetches no external DTDs or entities referenced by the
			' downloaded document.
			xmlReceive.XmlResolver = Nothing

			' Counts patches as the number of "name" elements anywhere in the document. The extra
			' Read steps past the element's text, and i ends as the patch total used by every
			' later pass.
			While (xmlReceive.Read())
				If xmlReceive.NodeType = XmlNodeType.Element Then
					NomeTag = xmlReceive.Name
					If NomeTag = "name" Then
						xmlReceive.Read()
						i = i + 1
					End If
				End If
			End While

			lblStatus.ForeColor = Color.Black
			lblStatus.Text = "File trovato... lettura"
			lblStatus.Refresh()
			Application.DoEvents()


			prbPatch.Value = 5


			wResponse.Close()
			ReceiveStream.Close()
			xmlReceive.Close()


		Catch objException As Exception
			' The response exists only if GetResponse succeeded, so a failure during the request
			' itself leaves it Nothing.
			If Not wResponse Is Nothing Then wResponse.Close()
			' Errors are recognised by comparing Message with fixed localized framework texts. Any
			' other wording, including the same error in another UI language, falls through to the
			' generic message that shows the raw text.
			If objException.Message = "Connessione sottostante chiusa: Impossibile effettuare la connessione al server remoto.." Then
				MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
			Else
				If objException.Message = "Errore del server remoto: (407) Richiesta autenticazione proxy." Then
					MsgBox("Errore: UserName o Password errata...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
				Else
					If objException.Message = "Connessione sottostante chiusa: Impossibile risolvere il nome remoto.." Then
						MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
					Else
						MsgBox("Si è verificato il seguente errore: " + objException.Message + "     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
					End If
				End If
			End If
			' On failure the bar is filled and the buttons re-enabled so the user can retry or
			' change the proxy.
			prbPatch.Value = prbPatch.Maximum
			lblStatus.ForeColor = Color.Red
			lblStatus.Text = "Update fallito!!"
			btnAnnulla.Enabled = True
			btnProxy.Enabled = True
			btnDownload.Enabled = True
			btnAnnulla.Focus()
			Exit Sub
		End Try


		' FINE CONTROLLO STATO SERVER

		'APERTURA E SCRITTURA CHIAVE DI REGISTRO
		regSoftware = Registry.LocalMachine.OpenSubKey("Software")
		' Opened writable because Total and LastUpdate are written here. A missing Total reads as
		' Nothing, which converts to 0 under Option Strict Off.
		regPatch = regSoftware.OpenSubKey("PatchRalraRo", True)
		Totale = regPatch.GetValue("Total")
		' The reported count of new patches is just the change in the total. For example, a stored
		' Total of 4 and 6 names on the server give 2, and a list that replaced entries without
		' growing gives 0.
		NewTotale = i - Totale
		Dim strNumero As String = NewTotale
		' The date is stored as text in dd/MM/yyyy, the same form frmUpdate_Load shows and the
		' success path puts on lblLastUpdate.
		regPatch.SetValue("LastUpdate", Format(Now, "dd/MM/yyyy"))
		regPatch.SetValue("Total", i)
		'FINE scrittura chiave di registro

		'CHIUSURA CHIAVE DI REGISTRO
		regPatch.Close()
		regSoftware.Close()

		' With no "name" elements there is nothing to store, so the update ends here as a success
		' after Total has already been set to 0.
		If i >= 1 Then
			'APERTURA CHIAVE DI REGISTRO
			regSoftware = Registry.LocalMachine.OpenSubKey("Software")
			regPatch = regSoftware.OpenSubKey("PatchRalraRo", True)

			Dim n As Integer
			Try
				' CREO SOTTOCHIAVI NEL REGISTRO
				For n = 1 To i
					' The subkeys are named "1" to i through implicit conversion of n.
					' CreateSubKey opens a subkey that already exists, so keys from an earlier run
					' are reused and their values overwritten by the passes below.
					regPatch.CreateSubKey(n).Close()
				Next
			Catch x As Exception
				' After the error message, execution still continues to the tag passes, because
				' this Catch does not exit.
				MsgBox("Si è verificato il seguente errore: " + x.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Errore")
				regPatch.Close()
				regSoftware.Close()
				btnAnnulla.Focus()
			Finally
				regPatch.Close()
				regSoftware.Close()
			End Try

		Else
			prbPatch.Value = 10
			lblStatus.ForeColor = Color.Green
			lblStatus.Text = "Update completato!!"
			lblStatus.Refresh()
			Application.DoEvents()
			MsgBox("Nessuna nuova Patch disponibile al momento...     ", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Update")

			btnAnnulla.Enabled = True
			btnProxy.Enabled = True
			btnDownload.Enabled = True
			btnAnnulla.Focus()
			Exit Sub
		End If

		' NUMERO MASSIMO PRB UPDATE -> 36 Tags
		prbPatch.Maximum = i * 6
		' The maximum set above gives one step per tag per patch over the six passes below. With 3
		' patches it is 18, nItem runs from 0 to 17, and the final success path fills the bar.
		Debug.Write("Maximun prb: " + prbPatch.Maximum.ToString + vbCrLf)


		' A WebRequest cannot be reused after GetResponse, so each pass builds a new request with
		' the same timeout and proxy rule.
		wrRequest = WebRequest.Create("http://www.patchupdate.example/servizi/patch/patch.xml")

		wrRequest.Timeout = 10000

		If strUtilizzo = "Nessuno" Then
			wrRequest.Proxy = GlobalProxySelection.GetEmptyWebProxy
		Else
			wrRequest.Proxy = myProxy
		End If

		' INSERIMENTO VALORI TAG NELLE CHIAVI DEL REGISTRO

		' TAG NAME

		regSoftware = Registry.LocalMachine.OpenSubKey("Software")
		' This read-only handle is shared by all six tag passes. The numbered subkeys are opened
		' writable on their own, and the handle is closed on each failure path and after the last
		' pass.
		regPatch = regSoftware.OpenSubKey("PatchRalraRo")
		Try
			'  Get the response 
			wResponse = wrRequest.GetResponse()

			' Get the response stream 
			ReceiveStream = wResponse.GetResponseStream()

			'Create XML reader object
			' instanziate the object
			Dim xmlReceive As XmlTextReader
			xmlReceive = New XmlTextReader(ReceiveStream)
			xmlReceive.XmlResolver = Nothing
			' j pairs the j-th occurrence of a tag with subkey j. This holds only if each patch
			' carries each tag exactly once and in the same order as its "name". An extra
			' occurrence makes OpenSubKey return Nothing, and the resulting exception takes the
			' failure path.
			Dim j As Integer = 1
			While (xmlReceive.Read())
				If xmlReceive.NodeType = XmlNodeType.Element Then
					NomeTag = xmlReceive.Name
					If NomeTag = "name" Then
						regTmpKeyWrite = regPatch.OpenSubKey(j.ToString, True)
						' After this Read the reader sits on the element's content node, whose
						' Value is the text stored in the registry.
						xmlReceive.Read()
						regTmpKeyWrite.SetValue("name", xmlReceive.Value)
						regTmpKeyWrite.Close()
						j = j + 1
						' nItem is not reset between passes, so the bar keeps climbing across all
						' six; the value is set before the increment.
						prbPatch.Value = nItem
						Application.DoEvents()
						nItem = nItem + 1
					End If
				End If
			End While

			wResponse.Close()
			ReceiveStream.Close()
			xmlReceive.Close()
			'CHIUSURA CHIAVE DI REGISTRO

		Catch objException As Exception
			If Not wResponse Is Nothing Then wResponse.Close()
			If objException.Message = "Connessione sottostante chiusa: Impossibile effettuare la connessione al server remoto.." Then
				MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
			Else
				If objException.Message = "Errore del server remoto: (407) Richiesta autenticazione proxy." Then
					MsgBox("Errore: UserName o Password errata...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
				Else
					If objException.Message = "Connessione sottostante chiusa: Impossibile risolvere il nome remoto.." Then
						MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
					Else
						MsgBox("Si è verificato il seguente errore: " + objException.Message + "     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
					End If
				End If
			End If
			' regTmpKeyWrite can still be open if the failure happened between opening a subkey
			' and closing it.
			If Not regTmpKeyWrite Is Nothing Then regTmpKeyWrite.Close()
			regPatch.Close()
			regSoftware.Close()
			prbPatch.Value = prbPatch.Maximum
			lblStatus.ForeColor = Color.Red
			lblStatus.Text = "Update fallito!!"
			btnAnnulla.Enabled = True
			btnProxy.Enabled = True
			btnDownload.Enabled = True
			btnAnnulla.Focus()
			Exit Sub
		End Try

		' TAG FILE

		wrRequest = WebRequest.Create("http://www.patchupdate.example/servizi/patch/patch.xml")

		wrRequest.Timeout = 10000

		If strUtilizzo = "Nessuno" Then
			wrRequest.Proxy = GlobalProxySelection.GetEmptyWebProxy
		Else
			wrRequest.Proxy = myProxy
		End If

		Try
			' Get the response 
			wResponse = wrRequest.GetResponse()

			' Get the response stream 
			ReceiveStream = wResponse.GetResponseStream()

			'Create XML reader object
			' instanziate the object
			Dim xmlReceive As XmlTextReader
			xmlReceive = New XmlTextReader(ReceiveStream)
			xmlReceive.XmlResolver = Nothing
			Dim j As Integer = 1
			While (xmlReceive.Read())
				If xmlReceive.NodeType = XmlNodeType.Element Then
					NomeTag = xmlReceive.Name
					' Same pairing as the name pass: the j-th "file" element goes to subkey j.
					If NomeTag = "file" Then
						regTmpKeyWrite = regPatch.OpenSubKey(j.ToString, True)
						xmlReceive.Read()
						regTmpKeyWrite.SetValue("file", xmlReceive.Value)
						regTmpKeyWrite.Close()
						j = j + 1
						prbPatch.Value = nItem
						Application.DoEvents()
						nItem = nItem + 1
					End If
				End If
			End While


			wResponse.Close()
			ReceiveStream.Close()
			xmlReceive.Close()
		Catch objException As Exception
			If Not wResponse Is Nothing Then wResponse.Close()
			If objException.Message = "Connessione sottostante chiusa: Impossibile effettuare la connessione al server remoto.." Then
				MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
			Else
				If objException.Message = "Errore del server remoto: (407) Richiesta autenticazione proxy." Then
					MsgBox("Errore: UserName o Password errata...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
				Else
					If objException.Message = "Connessione sottostante chiusa: Impossibile risolvere il nome remoto.." Then
						MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
					Else
						MsgBox("Si è verificato il seguente errore: " + objException.Message + "     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
					End If
				End If
			End If
			prbPatch.Value = prbPatch.Maximum
			lblStatus.ForeColor = Color.Red
			lblStatus.Text = "Update fallito!!"
			btnAnnulla.Enabled = True
			btnProxy.Enabled = True
			btnDownload.Enabled = True
			btnAnnulla.Focus()
			If Not regTmpKeyWrite Is Nothing Then regTmpKeyWrite.Close()
			regPatch.Close()
			regSoftware.Close()
			Exit Sub
		End Try

		' TAG DIMENSION

		wrRequest = WebRequest.Create("http://www.patchupdate.example/servizi/patch/patch.xml")

		wrRequest.Timeout = 10000

		If strUtilizzo = "Nessuno" Then
			wrRequest.Proxy = GlobalProxySelection.GetEmptyWebProxy
		Else
			wrRequest.Proxy = myProxy
		End If

		Try
			' Get the response 
			wResponse = wrRequest.GetResponse()

			' Get the response stream 
			ReceiveStream = wResponse.GetResponseStream()

			'Create XML reader object
			' instanziate the object
			Dim xmlReceive As XmlTextReader
			xmlReceive = New XmlTextReader(ReceiveStream)
			xmlReceive.XmlResolver = Nothing
			Dim j As Integer = 1
			While (xmlReceive.Read())
				If xmlReceive.NodeType = XmlNodeType.Element Then
					NomeTag = xmlReceive.Name
					' Stores the "dimension" text as a string value, whatever its content.
					If NomeTag = "dimension" Then
						regTmpKeyWrite = regPatch.OpenSubKey(j.ToString, True)
						xmlReceive.Read()
						regTmpKeyWrite.SetValue("dimension", xmlReceive.Value)
						regTmpKeyWrite.Close()
						j = j + 1
						prbPatch.Value = nItem
						Application.DoEvents()
						nItem = nItem + 1
					End If
				End If
			End While
			btnAnnulla.Focus()

			wResponse.Close()
			ReceiveStream.Close()
			xmlReceive.Close()
		Catch objException As Exception
			If Not wResponse Is Nothing Then wResponse.Close()
			If objException.Message = "Connessione sottostante chiusa: Impossibile effettuare la connessione al server remoto.." Then
				MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
			Else
				If objException.Message = "Errore del server remoto: (407) Richiesta autenticazione proxy." Then
					MsgBox("Errore: UserName o Password errata...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
				Else
					If objException.Message = "Connessione sottostante chiusa: Impossibile risolvere il nome remoto.." Then
						MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
					Else
						MsgBox("Si è verificato il seguente errore: " + objException.Message + "     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
					End If
				End If
			End If
			prbPatch.Value = prbPatch.Maximum
			lblStatus.ForeColor = Color.Red
			lblStatus.Text = "Update fallito!!"
			btnAnnulla.Enabled = True
			btnProxy.Enabled = True
			btnDownload.Enabled = True
			btnAnnulla.Focus()
			If Not regTmpKeyWrite Is Nothing Then regTmpKeyWrite.Close()
			regPatch.Close()
			regSoftware.Close()
			Exit Sub
		End Try

		' TAG DESCRIPTION

		wrRequest = WebRequest.Create("http://www.patchupdate.example/servizi/patch/patch.xml")

		wrRequest.Timeout = 10000

		If strUtilizzo = "Nessuno" Then
			wrRequest.Proxy = GlobalProxySelection.GetEmptyWebProxy
		Else
			wrRequest.Proxy = myProxy
		End If

		Try
			' Get the response 
			wResponse = wrRequest.GetResponse()

			' Get the response stream 
			ReceiveStream = wResponse.GetResponseStream()

			'Create XML reader object
			' instanziate the object
			Dim xmlReceive As XmlTextReader
			xmlReceive = New XmlTextReader(ReceiveStream)
			xmlReceive.XmlResolver = Nothing
			Dim j As Integer = 1
			While (xmlReceive.Read())
				If xmlReceive.NodeType = XmlNodeType.Element Then
					NomeTag = xmlReceive.Name
					' Stores the "description" text in subkey j, in the same order as the names.
					If NomeTag = "description" Then
						regTmpKeyWrite = regPatch.OpenSubKey(j.ToString, True)
						xmlReceive.Read()
						regTmpKeyWrite.SetValue("description", xmlReceive.Value)
						regTmpKeyWrite.Close()
						j = j + 1
						prbPatch.Value = nItem
						Application.DoEvents()
						nItem = nItem + 1
					End If
				End If
			End While
			btnAnnulla.Focus()

			wResponse.Close()
			ReceiveStream.Close()
			xmlReceive.Close()
		Catch objException As Exception
			If Not wResponse Is Nothing Then wResponse.Close()
			If objException.Message = "Connessione sottostante chiusa: Impossibile effettuare la connessione al server remoto.." Then
				MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
			Else
				If objException.Message = "Errore del server remoto: (407) Richiesta autenticazione proxy." Then
					MsgBox("Errore: UserName o Password errata...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
				Else
					If objException.Message = "Connessione sottostante chiusa: Impossibile risolvere il nome remoto.." Then
						MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
					Else
						MsgBox("Si è verificato il seguente errore: " + objException.Message + "     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
					End If
				End If
			End If
			prbPatch.Value = prbPatch.Maximum
			lblStatus.ForeColor = Color.Red
			lblStatus.Text = "Update fallito!!"
			btnAnnulla.Enabled = True
			btnProxy.Enabled = True
			btnDownload.Enabled = True
			btnAnnulla.Focus()
			If Not regTmpKeyWrite Is Nothing Then regTmpKeyWrite.Close()
			regPatch.Close()
			regSoftware.Close()
			Exit Sub
		End Try

		' TAG LINK
		wrRequest = WebRequest.Create("http://www.patchupdate.example/servizi/patch/patch.xml")

		wrRequest.Timeout = 10000

		If strUtilizzo = "Nessuno" Then
			wrRequest.Proxy = GlobalProxySelection.GetEmptyWebProxy
		Else
			wrRequest.Proxy = myProxy
		End If

		Try
			' Get the response 
			wResponse = wrRequest.GetResponse()

			' Get the response stream 
			ReceiveStream = wResponse.GetResponseStream()

			'Create XML reader object
			' instanziate the object
			Dim xmlReceive As XmlTextReader
			xmlReceive = New XmlTextReader(ReceiveStream)
			xmlReceive.XmlResolver = Nothing
			Dim j As Integer = 1
			While (xmlReceive.Read())
				If xmlReceive.NodeType = XmlNodeType.Element Then
					NomeTag = xmlReceive.Name
					' Stores the "link" text in subkey j, with the same one-per-patch precondition
					' on order.
					If NomeTag = "link" Then
						regTmpKeyWrite = regPatch.OpenSubKey(j.ToString, True)
						xmlReceive.Read()
						regTmpKeyWrite.SetValue("link", xmlReceive.Value)
						regTmpKeyWrite.Close()
						j = j + 1
						prbPatch.Value = nItem
						Application.DoEvents()
						nItem = nItem + 1
					End If
				End If
			End While
			btnAnnulla.Focus()

			wResponse.Close()
			ReceiveStream.Close()
			xmlReceive.Close()
		Catch objException As Exception
			If Not wResponse Is Nothing Then wResponse.Close()
			If objException.Message = "Connessione sottostante chiusa: Impossibile effettuare la connessione al server remoto.." Then
				MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
			Else
				If objException.Message = "Errore del server remoto: (407) Richiesta autenticazione proxy." Then
					MsgBox("Errore: UserName o Password errata...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
				Else
					If objException.Message = "Connessione sottostante chiusa: Impossibile risolvere il nome remoto.." Then
						MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
					Else
						MsgBox("Si è verificato il seguente errore: " + objException.Message + "     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
					End If
				End If
			End If
			prbPatch.Value = prbPatch.Maximum
			lblStatus.ForeColor = Color.Red
			lblStatus.Text = "Update fallito!!"
			btnAnnulla.Enabled = True
			btnProxy.Enabled = True
			btnDownload.Enabled = True
			btnAnnulla.Focus()
			If Not regTmpKeyWrite Is Nothing Then regTmpKeyWrite.Close()
			regPatch.Close()
			regSoftware.Close()
			Exit Sub
		End Try

		' TAG DOWNLOAD

		wrRequest = WebRequest.Create("http://www.patchupdate.example/servizi/patch/patch.xml")

		wrRequest.Timeout = 10000

		If strUtilizzo = "Nessuno" Then
			wrRequest.Proxy = GlobalProxySelection.GetEmptyWebProxy
		Else
			wrRequest.Proxy = myProxy
		End If

		Try
			' Get the response 
			wResponse = wrRequest.GetResponse()

			' Get the response stream 
			ReceiveStream = wResponse.GetResponseStream()

			'Create XML reader object
			' instanziate the object
			Dim xmlReceive As XmlTextReader
			xmlReceive = New XmlTextReader(ReceiveStream)
			xmlReceive.XmlResolver = Nothing
			Dim j As Integer = 1
			While (xmlReceive.Read())
				If xmlReceive.NodeType = XmlNodeType.Element Then
					NomeTag = xmlReceive.Name
					' The last pass. Only its success branch reports completion and updates the
					' last-update label.
					If NomeTag = "download" Then
						regTmpKeyWrite = regPatch.OpenSubKey(j.ToString, True)
						xmlReceive.Read()
						regTmpKeyWrite.SetValue("download", xmlReceive.Value)
						regTmpKeyWrite.Close()
						j = j + 1
						prbPatch.Value = nItem
						Application.DoEvents()
						nItem = nItem + 1
					End If
				End If
			End While

			wResponse.Close()
			ReceiveStream.Close()
			xmlReceive.Close()
			' Fills the bar to the maximum, since nItem never reaches it.
			prbPatch.Value = prbPatch.Maximum
			lblStatus.ForeColor = Color.Green
			lblStatus.Text = "Update completato!!"
			lblStatus.Refresh()

			lblLastUpdate.Text = Format(Now, "dd/MM/yyyy")
			lblLastUpdate.Refresh()
			Application.DoEvents()

			' strNumero holds the change in Total computed before the passes. Zero means the list
			' did not grow, so the no-new-patches message is shown even though every value was
			' rewritten.
			If CInt(strNumero) = 0 Then
				MsgBox("Nessuna nuova Patch disponibile al momento...     ", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Update")
			Else
				MsgBox("Scaricate correttamente " + strNumero + " nuove Patch...     ", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Update")
			End If

			btnAnnulla.Enabled = True
			btnProxy.Enabled = True
			btnDownload.Enabled = True
			btnAnnulla.Focus()

		Catch objException As Exception
			If Not wResponse Is Nothing Then wResponse.Close()
			If objException.Message = "Connessione sottostante chiusa: Impossibile effettuare la connessione al server remoto.." Then
				MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
			Else
				If objException.Message = "Errore del server remoto: (407) Richiesta autenticazione proxy." Then
					MsgBox("Errore: UserName o Password errata...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
				Else
					If objException.Message = "Connessione sottostante chiusa: Impossibile risolvere il nome remoto.." Then
						MsgBox("Errore nella connessione con il Server...     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore connessione")
					Else
						MsgBox("Si è verificato il seguente errore: " + objException.Message + "     ", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, " Errore")
					End If
				End If
			End If
			If Not regTmpKeyWrite Is Nothing Then regTmpKeyWrite.Close()
			regPatch.Close()
			regSoftware.Close()
			btnAnnulla.Enabled = True
			btnProxy.Enabled = True
			btnDownload.Enabled = True
			btnAnnulla.Focus()
		End Try

		' Reached after the download pass, whether it succeeded or failed, and releases the shared
		' registry handles.
		regPatch.Close()
		regSoftware.Close()
		btnAnnulla.Enabled = True
		btnProxy.Enabled = True
		btnDownload.Enabled = True
		btnAnnulla.Focus()

	End Sub

	''' <summary>
	''' Shows the stored last-update date. If the key or value cannot be read, the error is shown
	''' and the label is set to dashes instead.
	''' </summary>
	Private Sub frmUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' APERTURA CHIAVE DI REGISTRO
		Dim regPatch As Microsoft.Win32.RegistryKey
		Dim regSoftware As Microsoft.Win32.RegistryKey

		Try
			regSoftware = Registry.LocalMachine.OpenSubKey("Software")
			regPatch = regSoftware.OpenSubKey("PatchRalraRo")
			' A missing LastUpdate value gives Nothing, which leaves the label empty rather than
			' raising.
			Dim strLastUpdate As String = regPatch.GetValue("LastUpdate")
			lblLastUpdate.Text = strLastUpdate
			regPatch.Close()
			regSoftware.Close()

		Catch msgerrore As Exception
			MsgBox("Si è verificato il seguente errore: " + msgerrore.Message, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Errore")
			lblLastUpdate.Text = "-----------"
			Exit Sub
		End Try

	End Sub

	''' <summary>
	''' Opens the proxy dialog modally. No proxy state is held in this form, because
	''' btnDownload_Click re-reads the registry on every click.
	''' </summary>
	Private Sub btnProxy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProxy.Click

		Dim frmPrx As New frmProxy
		GroupBox1.Focus()
		frmPrx.ShowDialog()

	End Sub
End Class
