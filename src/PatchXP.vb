Option Explicit On 
Imports Microsoft.Win32
Imports System.IO

Public Class PatchXP
    ''' <summary>
    ''' Full paths of patch files found with the expected size; index k here lines up with index k
    ''' in arrFileDrop, arrLinkNew and arrDescrizioneOk, since every method appends to all four
    ''' lists together.
    ''' </summary>
    Public arrFileOk As New ArrayList
    ''' <summary>
    ''' Short labels for the accepted patches, kept at the same index as their path in arrFileOk.
    ''' </summary>
    Public arrFileDrop As New ArrayList
    Public arrLinkNew As New ArrayList
    Public arrDescrizioneOk As New ArrayList
    ''' <summary>
    ''' Count of accepted patches; it is raised each time an entry goes into the four lists, so it
    ''' tracks their common length.
    ''' </summary>
    Public intTotalPatch As Integer

    ''' <summary>
    ''' The known patch file names; arrDescrizione, arrLink, arrDownload and arrDimension hold 18
    ''' entries each in the same order, so one index i picks out one patch across all five arrays.
    ''' </summary>
    Public arrKBFile() As String = New String() {"WindowsXP-KB885836-x86-ITA.exe", _
      "WindowsXP-KB873339-x86-ITA.exe", _
      "WindowsXP-KB885835-x86-ITA.exe", _
      "WindowsXP-KB888302-x86-ITA.exe", _
      "WindowsXP-KB885250-x86-ITA.exe", _
      "WindowsXP-KB891781-x86-ITA.exe", _
      "WindowsXP-KB888113-x86-ITA.exe", _
      "WindowsXP-KB890859-x86-ITA.exe", _
      "WindowsXP-KB896358-x86-ITA.exe", _
      "WindowsXP-KB896422-x86-ITA.exe", _
      "WindowsXP-KB890046-x86-ITA.exe", _
      "WindowsXP-KB896428-x86-ITA.exe", _
      "WindowsXP-KB901214-x86-ITA.exe", _
      "WindowsXP-KB903235-x86-ITA.exe", _
      "WindowsXP-KB893756-x86-ITA.exe", _
      "WindowsXP-KB899591-x86-ITA.exe", _
      "WindowsXP-KB899587-x86-ITA.exe", _
      "WindowsXP-KB896423-x86-ITA.exe"}


    ''' <summary>
    ''' Each description starts with an 8-character bulletin code (such as "MS04-041"), which
    ''' LoadArrayList cuts out with Substring(0, 8) to build the short label.
    ''' </summary>
    Public arrDescrizione() As String = New String() {"MS04-041 - Una vulnerabilità in WordPad può consentire l'esecuzione di codice non autorizzato (885836)", _
      "MS04-043 - Una vulnerabilità in HyperTerminal può consentire l'esecuzione di codice non autorizzato (873339)", _
      "MS04-044 - Le vulnerabilità del kernel di Windows e LSASS possono consentire l'acquisizione di privilegi più elevati (885835)", _
      "MS05-007 - Una vulnerabilità in Windows può consentire l'intercettazione di informazioni personali (888302)", _
      "MS05-011 - Una vulnerabilità in SMB (Server Message Block) può consentire l'esecuzione di codice in modalità remota (885250)", _
      "MS05-013 - Una vulnerabilità nel controllo ActiveX del componente per la modifica del DHTML può consentire l'esecuzione di codice non autorizzato (891781)", _
      "MS05-015 - Una vulnerabilità nella Libreria a oggetti dei collegamenti può consentire l'esecuzione di codice in modalità remota (888113)", _
      "MS05-018 - Alcune vulnerabilità del kernel di Windows può consentire l'acquisizione di privilegi più elevati e la negazione del servizio (890859)", _
      "MS05-026 - Una vulnerabilità nella Guida HTML può consentire l'esecuzione di codice in modalità remota (896358)", _
      "MS05-027 - Una vulnerabilità in SMB (Server Message Block) può consentire l'esecuzione di codice in modalità remota (896422)", _
      "MS05-032 - Una vulnerabilità in Microsoft Agent può consentire attacchi di spoofing (890046)", _
      "MS05-033 - Una vulnerabilità nel client Telnet può consentire l'intercettazione di informazioni personali (896428)", _
      "MS05-036 - Una vulnerabilità nel Modulo gestione colori Microsoft può consentire l'esecuzione di codice in modalità remota (901214)", _
      "MS05-037 - Una vulnerabilità in JView Profiler può consentire l'esecuzione di codice in modalità remota (903235)", _
      "MS05-040 - Una vulnerabilità nel servizio Telefonia può consentire l'esecuzione di codice in modalità remota (893756)", _
      "MS05-041 - Una vulnerabilità nel protocollo RDP (Remote Desktop Protocol) può consentire attacchi di tipo Denial of Service (899591)", _
      "MS05-042 - Alcune vulnerabilità in Kerberos possono consentire attacchi di tipo Denial of Service, l'intercettazione di informazioni personali e attacchi di spoofing (899587)", _
      "MS05-043 - Una vulnerabilità nel servizio Spooler di stampa può consentire l'esecuzione di codice in modalità remota (896423)"}

    Public arrLink() As String = New String() {"http://www.microsoft.com/italy/technet/security/bulletin/ms04-041.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms04-043.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms04-044.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-007.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-011.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-013.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-015.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-018.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-026.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-027.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-032.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-033.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-036.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-037.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-040.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-041.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-042.mspx", _
      "http://www.microsoft.com/italy/technet/security/bulletin/ms05-043.mspx"}

    Public arrDownload() As String = New String() {"http://download.microsoft.com/download/b/f/2/bf24b6ae-1ef6-494a-b1f1-821b815528ea/WindowsXP-KB885836-x86-ITA.exe", _
      "http://download.microsoft.com/download/e/2/0/e20c6a78-32f1-490e-bd17-683e58daced2/WindowsXP-KB873339-x86-ITA.exe", _
      "http://download.microsoft.com/download/7/e/a/7ea1b1e8-54c1-498d-b272-9a09d9caaa04/WindowsXP-KB885835-x86-ITA.exe", _
      "http://download.microsoft.com/download/b/b/8/bb82feb5-4312-449c-8ce9-c4325bf1378f/WindowsXP-KB888302-x86-ITA.exe", _
      "http://download.microsoft.com/download/4/c/9/4c9c9b82-883a-45d6-9f2b-ac71c6692e8c/WindowsXP-KB885250-x86-ITA.exe", _
      "http://download.microsoft.com/download/0/2/3/02303591-56a0-4ec6-a46d-99dfd6830ba2/WindowsXP-KB891781-x86-ITA.exe", _
      "http://download.microsoft.com/download/d/1/1/d11a9d6b-74a7-42c2-8aaf-28921e281c06/WindowsXP-KB888113-x86-ITA.exe", _
      "http://download.microsoft.com/download/e/1/2/e12363e1-ed8b-48c3-b7c2-132b763f708e/WindowsXP-KB890859-x86-ITA.exe", _
      "http://download.microsoft.com/download/2/2/d/22dd8a8b-0f71-480a-b309-8565f1379d16/WindowsXP-KB896358-x86-ITA.exe", _
      "http://download.microsoft.com/download/5/a/1/5a1850ff-5b23-4569-b587-6f205aba364b/WindowsXP-KB896422-x86-ITA.exe", _
      "http://download.microsoft.com/download/a/2/6/a26ff897-3672-445f-81ee-298839f94bc6/WindowsXP-KB890046-x86-ITA.exe", _
      "http://download.microsoft.com/download/7/8/2/782d49ef-1446-493e-9a60-b26993385ca6/WindowsXP-KB896428-x86-ITA.exe", _
      "http://download.microsoft.com/download/8/6/f/86f32ac8-9f14-42b2-b7a7-e7428110fafa/WindowsXP-KB901214-x86-ITA.exe", _
      "http://download.microsoft.com/download/5/8/3/58382be2-3b86-4297-90e0-bd27282cbc68/WindowsXP-KB903235-x86-ITA.exe", _
      "http://download.microsoft.com/download/d/4/8/d48a22d0-0629-49ee-8a69-200382560404/WindowsXP-KB893756-x86-ITA.exe", _
      "http://download.microsoft.com/download/d/b/7/db771984-3718-471d-bc2a-88fffb9919d7/WindowsXP-KB899591-x86-ITA.exe", _
      "http://download.microsoft.com/download/1/3/6/136cc78b-09d3-4b47-9157-b62558c01a99/WindowsXP-KB899587-x86-ITA.exe", _
      "http://download.microsoft.com/download/2/7/b/27bf7ce7-b7f4-4d98-bb56-70dffccb4626/WindowsXP-KB896423-x86-ITA.exe"}

    ''' <summary>
    ''' Expected byte length of each file in arrKBFile; a file on disk is accepted only when its
    ''' length matches exactly, so a partial or different download is skipped.
    ''' </summary>
    Private arrDimension() As Long = New Long() {534248, _
      617192, _
      3111144, _
      401128, _
      791784, _
      410344, _
      373992, _
      6105840, _
      1044208, _
      725744, _
      528624, _
      530672, _
      631024, _
      500464, _
      696560, _
      589040, _
      743152, _
      569072}

    ''' <summary>
    ''' Rebuilds the four lists from the folder strPath, which is joined to file names by plain
    ''' concatenation, so it must already end with a path separator; the lists and counter are
    ''' emptied first so a repeated call does not duplicate entries.
    ''' </summary>
    Public Sub LoadArrayList(ByVal strPath As String)
        arrFileOk.Clear()
        arrFileDrop.Clear()
        arrLinkNew.Clear()
        arrDescrizioneOk.Clear()
        intTotalPatch = 0
        ' intNew starts at 0 and grows only after a full set of inserts, so Insert at intNew
        ' always appends at the end of each list.
        Dim intNew As Integer
        Dim i As Integer
        Dim strFile As String
        Dim fi As FileInfo

        Try

            ' UBound gives 17 for the 18 entries, so every known patch is tested once, in array
            ' order.
            For i = 0 To UBound(arrKBFile)
                strFile = strPath & arrKBFile(i)


                If File.Exists(strFile) Then
                    fi = New FileInfo(strFile)

                    ' A file that exists but has another size is silently ignored, as is a missing
                    ' file.
                    If fi.Length = arrDimension(i) Then

                        arrFileOk.Insert(intNew, strPath & arrKBFile(i))
                        ' Builds the label from the file name and the bulletin code: "WindowsXP-"
                        ' is 10 characters long, so for "WindowsXP-KB885836-x86-ITA.exe"
                        ' Substring(10, 8) gives "KB885836", and with the description the label
                        ' becomes "KB885836 - MS04-041".
                        arrFileDrop.Insert(intNew, arrKBFile(i).Substring(10, 8) & " - " & arrDescrizione(i).Substring(0, 8))
                        arrLinkNew.Insert(intNew, arrLink(i))
                        arrDescrizioneOk.Insert(intNew, arrDescrizione(i))


                        intTotalPatch += 1
                        intNew += 1
                    End If
                End If

            Next


        Catch ex As Exception
            ' An exception stops the loop at the current patch, but the entries already added are
            ' kept and the checks below still run, since each has its own Try.
            MsgBox("Si è verificato il seguente errore: " & ex.Message, MsgBoxStyle.Critical, "Errore")
        End Try
        'controllo la nuova patch
        Try
            ' This patch is not in the parallel arrays, so its name, size, label, link and
            ' description are written inline; it is appended after all array entries.
            strFile = strPath & "WindowsXP-KB893066-v2-x86-ITA.exe"

            If File.Exists(strFile) Then

                fi = New FileInfo(strFile)

                ' Same exact-size rule as the loop, with the expected length given inline.
                If fi.Length = 796400 Then

                    arrFileOk.Insert(intNew, strPath & "WindowsXP-KB893066-v2-x86-ITA.exe")
                    arrFileDrop.Insert(intNew, "KB893066-v2 - MS05-019")
                    arrLinkNew.Insert(intNew, "http://www.microsoft.com/italy/technet/security/bulletin/ms05-019.mspx")
                    arrDescrizioneOk.Insert(intNew, "MS05-019 - Alcune vulnerabilità in TCP/IP possono consentire l'esecuzione di codice in modalità remota e la negazione del servizio (893066)")

                    intTotalPatch += 1
                    intNew += 1

                End If
            End If

        Catch ex As Exception
            MsgBox("Si è verificato il seguente errore: " & ex.Message, MsgBoxStyle.Critical, "Errore")

        End Try
        'carico il Wininstall
        Try
            ' The installer package is checked last, so when present it is always the final entry
            ' in the lists.
            strFile = strPath & "WindowsInstaller-KB893803-v2-x86.exe"

            If File.Exists(strFile) Then

                fi = New FileInfo(strFile)

                If fi.Length = 2584848 Then

                    arrFileOk.Insert(intNew, strPath & "WindowsInstaller-KB893803-v2-x86.exe")
                    ' Unlike the other labels, this one carries no bulletin code after the KB
                    ' number.
                    arrFileDrop.Insert(intNew, "KB893803-v2")
                    arrLinkNew.Insert(intNew, "http://www.microsoft.com/downloads/details.aspx?FamilyID=889482fc-5f56-4a38-b838-de776fd4138c&displaylang=it")
                    arrDescrizioneOk.Insert(intNew, "Windows Installer 3.1 Redistributable (v2) - Italiano (893803)")

                    intTotalPatch += 1
                    intNew += 1

                End If
            End If

        Catch ex As Exception
            MsgBox("Si è verificato il seguente errore: " & ex.Message, MsgBoxStyle.Critical, "Errore")
        End Try


    End Sub

    ''' <summary>
    ''' Walks HKLM\Software\Microsoft\Windows NT\CurrentVersion one subkey at a time and returns
    ''' True unless CSDVersion equals exactly "Service Pack 2"; the four keys are closed on both
    ''' paths.
    ''' </summary>
    Public Function MissingServicePack2() As Boolean
        Dim regSoftware As RegistryKey = Registry.LocalMachine.OpenSubKey("Software")
        Dim regMicrosoft As RegistryKey = regSoftware.OpenSubKey("Microsoft")
        Dim regNT As RegistryKey = regMicrosoft.OpenSubKey("Windows NT")
        Dim regCurrentVersion As RegistryKey = regNT.OpenSubKey("CurrentVersion")

        ' When CSDVersion is absent GetValue returns Nothing, which VB compares as an empty
        ' string, so the result is True.
        Dim strVersSP As String = CType(regCurrentVersion.GetValue("CSDVersion"), String)

        ' The comparison is exact and case-sensitive under the default Option Compare Binary, so
        ' any other text, such as a later service pack, also counts as missing.
        If strVersSP <> "Service Pack 2" Then
            regCurrentVersion.Close()
            regNT.Close()
            regMicrosoft.Close()
            regSoftware.Close()

            Return True
        Else
            regCurrentVersion.Close()
            regNT.Close()
            regMicrosoft.Close()
            regSoftware.Close()

            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads ProductName from the same registry path and returns True unless it equals exactly
    ''' "Microsoft Windows XP"; on a match the Else branch only closes the keys and the function
    ''' falls through, returning the Boolean default False.
    ''' </summary>
    Public Function NotWindowsXP() As Boolean
        Dim regSoftware As RegistryKey = Registry.LocalMachine.OpenSubKey("Software")
        Dim regMicrosoft As RegistryKey = regSoftware.OpenSubKey("Microsoft")
        Dim regNT As RegistryKey = regMicrosoft.OpenSubKey("Windows NT")
        Dim regCurrentVersion As RegistryKey = regNT.OpenSubKey("CurrentVersion")

        Dim strVersWin As String = CType(regCurrentVersion.GetValue("ProductName"), String)

        If strVersWin <> "Microsoft Windows XP" Then
            regCurrentVersion.Close()
            regNT.Close()
            regMicrosoft.Close()
            regSoftware.Close()

            Return True
        Else
            regCurrentVersion.Close()
            regNT.Close()
            regMicrosoft.Close()
            regSoftware.Close()
        End If


    End Function

    ''' <summary>
    ''' Returns True when no subkey named strKB exists under HKLM\Software\Microsoft\Updates\Windows
    ''' XP\SP3, and False when it exists by falling off the end with the default value.
    ''' </summary>
    Public Function MissingKB(ByVal strKB As String) As Boolean
        Dim regSoftware As RegistryKey = Registry.LocalMachine.OpenSubKey("Software")
        Dim regMicrosoft As RegistryKey = regSoftware.OpenSubKey("Microsoft")


        Dim regUpdates As RegistryKey = regMicrosoft.OpenSubKey("Updates")
        Dim regWinXP As RegistryKey
        Dim regSP3 As RegistryKey
        Dim regKB As RegistryKey

        Try
            ' If "Windows XP" is absent, OpenSubKey returns Nothing and the GetValue call below
            ' throws, which sends control to the Catch that creates the keys.
            regWinXP = regUpdates.OpenSubKey("Windows XP")

            Dim strName As String = CType(regWinXP.GetValue("Value"), String)
            regWinXP.Close()

        Catch ex As Exception
            regUpdates.Close()
            ' Updates is reopened with write access because the key opened above is read-only and
            ' CreateSubKey needs a writable parent; after this both "Windows XP" and its "SP3"
            ' child exist.
            regUpdates = regMicrosoft.OpenSubKey("Updates", True)
            regUpdates.CreateSubKey("Windows XP")
            regWinXP = regUpdates.OpenSubKey("Windows XP", True)
            regWinXP.CreateSubKey("SP3")
            regWinXP.Close()

        End Try


        ' Reached on both paths, so from here "Windows XP" is expected to exist; SP3 is opened
        ' read-only for the lookup.
        regWinXP = regUpdates.OpenSubKey("Windows XP")
        regSP3 = regWinXP.OpenSubKey("SP3")

        Try
            ' A missing strKB subkey makes OpenSubKey return Nothing, so Close throws a
            ' NullReferenceException, and the Catch turns that into the True result.
            regKB = regSP3.OpenSubKey(strKB)
            regKB.Close()

        Catch ex As Exception

            Return True
        Finally
            ' The Finally also runs after Return True, so every key opened in this method is
            ' closed on both outcomes; regSP3 is tested for Nothing because the "Windows XP" key
            ' may exist without an SP3 child.
            If Not regSP3 Is Nothing Then regSP3.Close()
            regWinXP.Close()
            regUpdates.Close()
            regMicrosoft.Close()
            regSoftware.Close()
        End Try

    End Function

    ''' <summary>
    ''' Unlike LoadArrayList, this method does not clear the lists or the counter, so it appends to
    ''' whatever they already hold; its data comes from HKLM\Software\PatchRalraRo rather than the
    ''' built-in arrays.
    ''' </summary>
    Public Sub UpdateArrayList() 'Funzione da eseguire quando la patch è già stata scaricata, riempie gli array
        Dim regSoftware As RegistryKey = Registry.LocalMachine.OpenSubKey("Software")
        Dim regPatch As RegistryKey = regSoftware.OpenSubKey("PatchRalraRo")
        ' Total holds how many numbered subkeys to read; CDbl and the later Integer conversion
        ' both expect numeric text.
        Dim strTotal As String = CType(regPatch.GetValue("Total"), String)

        ' With a Total below 1 nothing is loaded and only the keys are closed.
        If CDbl(strTotal) < 1 Then
            regPatch.Close()
            regSoftware.Close()

        Else
            Dim i As Integer
            Dim regSubKey As RegistryKey
            Dim strNameFile, path As String
            Dim fi As FileInfo

            Try
                ' Path is joined to each stored file name by plain concatenation, so the stored
                ' value must end with a separator.
                path = CType(regPatch.GetValue("Path"), String)

                ' Subkeys are named "1", "2", … up to Total, and each holds file, dimension, name,
                ' link and description values for one patch.
                For i = 1 To CType(strTotal, Integer)

                    regSubKey = regPatch.OpenSubKey(CStr(i))
                    strNameFile = CStr(path & regSubKey.GetValue("file"))


                    If File.Exists(strNameFile) Then
                        fi = New FileInfo(strNameFile)

                        ' The dimension value is compared with the file length through late
                        ' binding, because GetValue returns Object; only exact matches are added.
                        If fi.Length = regSubKey.GetValue("dimension") Then

                            ' Add is used instead of Insert, so registry entries follow any
                            ' entries already in the lists, in subkey number order.
                            arrFileOk.Add(strNameFile)
                            arrFileDrop.Add(regSubKey.GetValue("name"))
                            arrLinkNew.Add(regSubKey.GetValue("link"))
                            arrDescrizioneOk.Add(regSubKey.GetValue("description"))

                            intTotalPatch += 1
                        End If
                    End If
                    ' A failure inside the loop skips this Close for the current subkey and ends
                    ' the loop, but the keys opened before the Try are still closed below.
                    regSubKey.Close()
                Next

            Catch ex As Exception
                MsgBox("Si è verificato il seguente errore: " & ex.Message, MsgBoxStyle.Critical, "Errore")

            End Try
            regPatch.Close()
            regSoftware.Close()

        End If


    End Sub
End Class

''' <summary>
''' Builds a report of missing patches in memory; callers read the text from sb, and nothing here
''' clears it, so entries pile up for the lifetime of the object.
''' </summary>
Public Class LogVerify
    Public sb As New System.Text.StringBuilder

    ''' <summary>
    ''' Each entry is four lines: a header with the KB, a dashed rule, the description and the link,
    ''' followed by a blank line that separates it from the next entry.
    ''' </summary>
    Sub WriteMissing(ByVal strKB As String, ByVal strDescrizione As String, ByVal strLink As String)
        sb.Append("Patch ").Append(strKB).Append(" mancante" & vbCrLf)
        sb.Append("---------------------------------" & vbCrLf)
        sb.Append("Descrizione: ").Append(strDescrizione & vbCrLf)
        sb.Append("Link: ").Append(strLink & vbCrLf & vbCrLf)

    End Sub

    ''' <summary>
    ''' Adds free text with a CRLF ending so it lines up with the entry blocks.
    ''' </summary>
    Sub WriteLine(ByVal strText As String)
        sb.Append(strText & vbCrLf)
    End Sub

End Class

''' <summary>
''' Mirrors LogVerify, with entries for installed patches instead of missing ones; it too only
''' appends to sb.
''' </summary>
Public Class LogInstall
    Public sb As New System.Text.StringBuilder

    ''' <summary>
    ''' Same four-line block as WriteMissing, with "installata" in the header line.
    ''' </summary>
    Sub WriteInstall(ByVal strKB As String, ByVal strDescrizione As String, ByVal strLink As String)
        sb.Append("Patch ").Append(strKB).Append(" installata" & vbCrLf)
        sb.Append("---------------------------------" & vbCrLf)
        sb.Append("Descrizione: ").Append(strDescrizione & vbCrLf)
        sb.Append("Link: ").Append(strLink & vbCrLf & vbCrLf)

    End Sub

    ''' <summary>
    ''' Adds one line of free text ended with CRLF.
    ''' </summary>
    Sub WriteLine(ByVal strText As String)
        sb.Append(strText & vbCrLf)
    End Sub

End Class
