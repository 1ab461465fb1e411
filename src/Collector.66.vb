' Checks a collection's local journal against two lists downloaded from the FTP server. It reports
' codes whose values differ and entries whose raw value is 100 or more, and it drives context-menu
' items that copy, paste or set a property of the active control. Check_Zoom_Click first refreshes
' PingFTP and PingBeltebex through Verifications, which probes the host with Serveur_Repond; it
' then downloads the lists, parses the three files into arrays and compares them. When its first
' argument is Nothing it shows no dialogs and writes the result to 뀩뀘. The menu's Opening handler
' must run before the item handlers, since it stores in 뀭꿵 the control they act on.
Imports System.IO
Imports System.ComponentModel

Partial Public Class Collector
    Inherits Form

    ''' <summary>
    ''' Being a field lets the Catch block close whichever of the three files was open when a read
    ''' failed.
    ''' </summary>
    Private zc As StreamReader

    Private 꿍뀪 As Double
    Private 뀭꿌, 뀭꿢 As Object
    ''' <summary>
    ''' Control that was active when the context menu opened; the item handlers read and write its
    ''' properties by name through CallByName, so they act on whatever control that was.
    ''' </summary>
    Private 뀭꿵 As Object
    Private ReadOnly 뀭꿪 As Object
    Private 뀭꿻 As Double
    ''' <summary>
    ''' Compared with Liste_Timbres.BackColor when the menu opens, to decide whether pasting stays
    ''' allowed for the controls matched there.
    ''' </summary>
    Private ReadOnly 뀭뀴 As Color
    ''' <summary>
    ''' Count of code matches with a differing value from the last check's first pass; in silent
    ''' mode it picks the status text, e.g. 3 shows "3" followed by the plural text.
    ''' </summary>
    Private 뀭뀪 As Integer

    ''' <summary>
    ''' A non-Nothing e means an interactive run, with message boxes and a final Yes/No offer; with
    ''' e Nothing every dialog is skipped. The early exits come in order: USB key, network, server,
    ''' offline box.
    ''' </summary>
    Private Sub Check_Zoom_Click(ByVal e As Object, ByVal o As EventArgs)

        Label_ExportMC.Visible = False
        ' Each early exit below comes before any download and sets the status labels to a text for
        ' its reason, so later code may assume the key is present, the network is up and the
        ' server is reachable.
        If CléUSB = False Then
            Lab_GoogleFTP.Text = a.f.뀔뀆()
            뀩뀘.Text = a.f.뀔뀆()
            Exit Sub
        End If
        If My.Computer.Network.IsAvailable = False Then
            ' PingBeltebex and PingFTP still hold the values from the previous Verifications call
            ' here, since they are only refreshed further down.
            If Not (IsNothing(e)) Then
                If PingBeltebex Then
                    MsgBox(a.f.뀔꿆(), MsgBoxStyle.Exclamation, a.f.뀔뀢())
                End If
                If Not PingFTP Then
                    MsgBox(a.f.꿛꿆(), MsgBoxStyle.Exclamation, a.f.뀔뀖())
                End If
            End If
            Lab_GoogleFTP.Text = a.f.뀔뀙()
            뀩뀘.Text = a.f.뀔뀙()
            Exit Sub
        End If
        ' Must run before the PingFTP test below, because it resets both flags and probes the
        ' server again.
        Verifications()
        If PingFTP = False Then
            If Not (IsNothing(e)) Then
                MsgBox(a.f.꿛꿆(), MsgBoxStyle.Exclamation, a.f.뀔뀖())
            End If
            뀩뀸.Focus()
            ' Ticking the offline box means a later run, with the server back, stops at the check
            ' of that box until the user unticks it.
            CheckBox_Hors_Connexion.Checked = True
            Lab_GoogleFTP.ForeColor = Color.OrangeRed
            Lab_GoogleFTP.Text = a.f.꿢꿮()
            Exit Sub
        Else
            If CheckBox_Hors_Connexion.Checked Then
                MsgBox(a.f.뀔꿖(), MsgBoxStyle.Exclamation, a.f.뀔뀖())
                Exit Sub

            End If
        End If

        ' Refresh paints the waiting label now, because the downloads and parsing that follow run
        ' on the UI thread and keep the form from repainting.
        Label_Patienter.Visible = True
        Me.Refresh()

        Dim myFile_info As String = Dossier_Appli & a.f.꿛꿼()
        Dim myFile_arti As String = Dossier_Appli & a.f.꿛뀢()
        ' There is one journal per collection index; with no selection SelectedIndex is -1, and
        ' that number goes into the name.
        Dim myFile_jour As String = Dossier_Appli & a.f.꿢뀏() & CheckedList_Collections.SelectedIndex & a.f.꿢뀶()

        ' Declared As Object, so download is bound late and a wrong name or argument count fails
        ' only at run time, landing in the Catch.
        Dim PPWeb As Object = New PPWebFunction(Site_ftp, Dossier_ftp, stringUserMdp(0), stringUserMdp(1))


        Try


            ' Deleting first means that if a download leaves no file, OpenText below throws
            ' instead of reading a copy from an earlier run.
            If IO.File.Exists(myFile_info) Then IO.File.Delete(myFile_info)
            If IO.File.Exists(myFile_arti) Then IO.File.Delete(myFile_arti)

            PPWeb.download(a.f.꿛뀐(), myFile_info, False, Me.FtpClient)
            PPWeb.download(a.f.꿛뀖(), myFile_arti, False, Me.FtpClient)

            ' The journal is built from the two lists only when it does not exist yet; an existing
            ' one is reused unchanged, so later list edits are not picked up until it is removed.
            If IO.File.Exists(myFile_jour) = False Then
                Dim writer2 As StreamWriter

                writer2 = New StreamWriter(myFile_jour, True, System.Text.Encoding.UTF8)

                ' The count comes from the text box, not from the list. Non-numeric text makes
                ' CInt throw, and a count above the list's size throws on Items(i); both land in
                ' the Catch.
                Dim LastAddLigne1 As Object = CInt(TextBox_Nb_Pays.Text)
                If LastAddLigne1 > 0 Then
                    For i As Integer = 0 To LastAddLigne1 - 1
                        Dim LigneDeplu2 As Object = Liste_Pays.Items(i).ToString.ToUpper() & a.f.꿵꿌()
                        writer2.WriteLine(LigneDeplu2)
                    Next
                End If

                Dim LastAddLigne2 As Object = CInt(TextBox_Nb_Lots.Text)
                If LastAddLigne2 > 0 Then
                    For i As Integer = 0 To LastAddLigne2 - 1
                        Dim LigneDeplu2 As Object = Liste_Lots_Thèmes.Items(i).ToString.ToUpper() & a.f.꿵꿌()
                        writer2.WriteLine(LigneDeplu2)
                    Next
                End If
                writer2.Close()
            End If

            ' Records go along the last dimension because ReDim Preserve can only resize that one.
            ' Row 0 holds the code and row 1 the value; Tableau_INFO adds row 2 for the raw value.
            Dim Tableau_COL(1, 0) As Object
            Dim Tableau_INFO(2, 0) As Object
            Dim reader As Object

            zc = File.OpenText(myFile_jour)
            Dim Indice As Integer = 0

            reader = zc.ReadLine
            ' A line without the separator makes Split_reader(1) throw. The loop leaves one spare
            ' column past the last record, so Indice ends as the record count.
            While reader <> a.f.뀫()
                Dim Split_reader() As Object = Split(reader, a.f.꿢끃())
                Tableau_COL(0, Indice) = Split_reader(0)
                ' Values above 99 lose 100 before storing, e.g. "105" becomes "5", so they compare
                ' equal to the unmarked value.
                If Val(Split_reader(1)) > 99 Then Split_reader(1) = CStr(Val(Split_reader(1)) - 100)
                Tableau_COL(1, Indice) = Split_reader(1)
                Indice += 1
                ReDim Preserve Tableau_COL(1, Indice)
                reader = zc.ReadLine
            End While
            Dim nombredeligne_jour As Object = Indice
            zc.Close()

            zc = File.OpenText(myFile_info)
            Indice = 0
            reader = zc.ReadLine
            ' The first line is the record count, then nine lines per record: the third is the
            ' value, the ninth the code text. After the For, Indice equals the count, so
            ' nombredeligne_info becomes the last filled index, or -1 when the count is 0.
            For Indice = 0 To CInt(reader) - 1
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                ' The raw value goes into row 2 before the 100 is taken off, for the listing of
                ' values of 100 or more further down.
                Tableau_INFO(2, Indice) = reader
                If Val(reader) > 99 Then reader = CStr(Val(reader) - 100)
                Tableau_INFO(1, Indice) = reader
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                Tableau_INFO(0, Indice) = reader.ToString.ToUpper()
                ReDim Preserve Tableau_INFO(2, Indice + 1)
            Next
            Dim nombredeligne_info As Object = Indice - 1
            zc.Close()


            zc = File.OpenText(myFile_arti)
            Indice = 0
            reader = zc.ReadLine
            For Indice = 0 To CInt(reader) - 1
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                ' Records of this second file go right after the first file's, e.g. with 3 records
                ' before, they fill indexes 3, 4 and so on.
                Tableau_INFO(2, nombredeligne_info + 1 + Indice) = reader
                If Val(reader) > 99 Then reader = CStr(Val(reader) - 100)
                Tableau_INFO(1, nombredeligne_info + 1 + Indice) = reader
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                reader = zc.ReadLine
                Tableau_INFO(0, nombredeligne_info + 1 + Indice) = reader.ToString.ToUpper()
                ReDim Preserve Tableau_INFO(2, nombredeligne_info + 1 + Indice + 1)
            Next
            ' Here Indice is the count of the second file, so this is the last filled index of
            ' both files together.
            nombredeligne_info = nombredeligne_info + Indice
            zc.Close()

            Dim Found As Object = False

            뀭뀪 = 0
            Dim Liste_Doublon As Object = a.f.뀫()

            ' Each journal code is looked up in every record's code list. On a match the two
            ' strings are compared as text, so "5" and "05" count as different. Each match with a
            ' different value adds to the list and to 뀭뀪, duplicates included.
            For i As Integer = 0 To nombredeligne_jour - 1
                For n As Integer = 0 To nombredeligne_info
                    Dim Code As Integer = 0
                    ' Reads a property of the stored row-0 string by name and splits the result
                    ' into separate codes.
                    Dim CodeDoss() As Object = Split(CallByName(Tableau_INFO(0, n), a.f.뀔끂(), CallType.Get), a.f.꿐뀖())
                    For Code = 0 To CodeDoss.Length - 1
                        If CodeDoss(Code) = Tableau_COL(0, i) Then
                            If Tableau_INFO(1, n) <> Tableau_COL(1, i) Then
                                Found = True
                                Liste_Doublon = Liste_Doublon + (CodeDoss(Code) + Chr(10))
                                뀭뀪 += 1
                            End If
                        End If
                    Next
                Next
            Next
            If Found Then
                ' When anything was found, the list restarts from a heading and the same scan runs
                ' again only to rebuild it; 뀭뀪 keeps the first pass's count.
                Liste_Doublon = a.f.뀔꿷()
                For i As Integer = 0 To nombredeligne_jour - 1
                    For n As Integer = 0 To nombredeligne_info
                        Dim Code As Integer = 0
                        Dim CodeDoss() As Object = Split(CallByName(Tableau_INFO(0, n), a.f.뀔끂(), CallType.Get), a.f.꿐뀖())
                        For Code = 0 To CodeDoss.Length - 1
                            If CodeDoss(Code) = Tableau_COL(0, i) Then
                                If Tableau_INFO(1, n) <> Tableau_COL(1, i) Then
                                    Liste_Doublon = Liste_Doublon + (CodeDoss(Code) + Chr(10))
                                End If
                            End If
                        Next
                    Next
                Next
            Else
                Liste_Doublon = Liste_Doublon + a.f.뀔꿾()
            End If

            Found = False
            For i As Integer = 0 To nombredeligne_info
                ' Uses the raw row-2 value, so a record stored as "105" is listed here even though
                ' it compared as "5" above.
                If Val(Tableau_INFO(2, i)) >= 100 Then
                    Found = True
                End If
            Next

            If Found Then
                Liste_Doublon = Liste_Doublon + a.f.뀔뀬()
                For i As Integer = 0 To nombredeligne_info
                    If Val(Tableau_INFO(2, i)) >= 100 Then
                        Found = True
                        Liste_Doublon = Liste_Doublon + (Tableau_INFO(0, i) + Chr(10))
                    End If
                Next
            Else
                Liste_Doublon = Liste_Doublon + a.f.뀔꿨()
            End If

            Label_Patienter.Visible = False

            If Not (IsNothing(e)) Then
                Dim rep As MsgBoxResult
                ' The choice rests on the length of the built text, more than 51 characters, not
                ' on a count of findings.
                If Liste_Doublon.ToString.Length > 51 Then
                    rep = MsgBox(Liste_Doublon + a.f.꿢뀔() + a.f.뀔꿼(), MsgBoxStyle.Information + MsgBoxStyle.YesNo, a.f.뀔뀐())
                Else
                    rep = MsgBox(a.f.뀔뀡(), MsgBoxStyle.Information + MsgBoxStyle.YesNo, a.f.뀔꿧())
                End If
                ' Yes switches to tab 7 and runs the full server load, Chargement.
                If rep = MsgBoxResult.Yes Then
                    Onglets.SelectedIndex = 7
                    Bouton_Sauvegarde.Refresh()
                    Me.Refresh()
                    Chargement()
                End If


            Else
                ' In silent mode the status turns orange with the count when 뀭뀪 is 1 or more, and
                ' shows grey text otherwise.
                If 뀭뀪 <> 0 Then
                    뀩뀘.ForeColor = Color.OrangeRed
                    If 뀭뀪 = 1 Then
                        뀩뀘.Text = a.f.꿵꿯()
                    End If
                    If 뀭뀪 > 1 Then
                        뀩뀘.Text = 뀭뀪 & a.f.꿵꿢()
                    End If
                Else
                    뀩뀘.ForeColor = Color.FromArgb(80, 80, 80)
                    뀩뀘.Text = a.f.꿵꿐()

                End If
            End If

            뀩뀸.Focus()

        Catch ex As Exception

            ' zc may be a reader that is already closed; closing it again has no effect.
            If zc IsNot Nothing Then zc.Close()
            Label_Patienter.Visible = False
            ' Silent mode (e Is Nothing, the check made at start) shows no dialog, this error
            ' included: the lists' and journal's names are hidden texts (empty), so at start the
            ' check always ends here when the server answers.
            If Not (IsNothing(e)) Then
                MsgBox(a.f.뀔꿚(), MsgBoxStyle.Exclamation, a.f.뀔뀢())
            End If
            If IO.File.Exists(myFile_arti) Then
                IO.File.Delete(myFile_arti)
            End If
            If IO.File.Exists(myFile_info) Then
                IO.File.Delete(myFile_info)
            End If
            뀩뀸.Focus()

        End Try

        ' Runs after both success and the Catch, so the two downloaded files never outlive the
        ' call, while the journal is kept.
        If IO.File.Exists(myFile_arti) Then
            IO.File.Delete(myFile_arti)
        End If
        If IO.File.Exists(myFile_info) Then
            IO.File.Delete(myFile_info)
        End If


    End Sub

    ''' <summary>
    ''' Sets PingFTP (the program's FTP server answers) and PingBeltebex (its web site answers).
    ''' Both are tried on the host of Site_ftp: the FTP server on the address's port (21 for
    ''' ftp://), the web site on port 80. A failure, or an empty Site_ftp, leaves the flag False.
    ''' </summary>
    Private Sub Verifications()
        PingFTP = False
        PingBeltebex = False
        Dim Adresse As Uri = Nothing
        If String.IsNullOrEmpty(Site_ftp) OrElse Not Uri.TryCreate(Site_ftp, UriKind.Absolute, Adresse) Then Exit Sub
        ' For a scheme with no known default port, Uri.Port is -1, hence the fallback to 21.
        PingFTP = Serveur_Repond(Adresse.Host, If(Adresse.Port > 0, Adresse.Port, 21))
        PingBeltebex = Serveur_Repond(Adresse.Host, 80)
    End Sub

    ''' <summary>
    ''' True when a TCP connection to Hote:Port opens within two seconds; never throws.
    ''' </summary>
    Private Function Serveur_Repond(ByVal Hote As String, ByVal Port As Integer) As Boolean
        Try
            Using Client As New System.Net.Sockets.TcpClient()
                Dim Essai As IAsyncResult = Client.BeginConnect(Hote, Port, Nothing, Nothing)
                ' On timeout the Using disposes the client, dropping the pending attempt. A
                ' refused connection or unknown host throws from BeginConnect or EndConnect and is
                ' caught as False.
                If Not Essai.AsyncWaitHandle.WaitOne(2000) Then Return False
                Client.EndConnect(Essai)
                Return Client.Connected
            End Using
        Catch
            Return False
        End Try
    End Function

    Private Sub ComboBox_ContextMenuStrip5_Click(ByVal e As Object, ByVal o As EventArgs) Handles ComboBox_ContextMenuStrip5.Click
        ' Sets the property named by a.f.꿵뀫() on the control captured when the menu opened.
        CallByName(뀭꿵, a.f.꿵뀫(), CallType.Let, a.f.뀫())
    End Sub

    Private Sub ComboBox_ContextMenuStrip2_Click(ByVal e As Object, ByVal o As EventArgs) Handles ComboBox_ContextMenuStrip2.Click
        If Clipboard.ContainsText = True Then
            ' Writes the clipboard text into the property named by a.f.꿛뀪(), which the copy
            ' handler also reads.
            CallByName(뀭꿵, a.f.꿛뀪(), CallType.Let, Clipboard.GetText())
        Else
            MsgBox(a.f.뀔뀏(), MsgBoxStyle.Exclamation, a.f.뀔뀶())
        End If
    End Sub

    Private Sub ComboBox_ContextMenuStrip1_Click(ByVal e As Object, ByVal o As EventArgs) Handles ComboBox_ContextMenuStrip1.Click
        ' The first two tests end without touching the clipboard. Otherwise it copies the property
        ' named by a.f.꿛뀪(), or the one named by a.f.꿵뀫() when that first property equals the
        ' tested value.
        If CallByName(뀭꿵, a.f.꿵뀫(), CallType.Get) = a.f.뀫() Then Exit Sub
        If CallByName(뀭꿵, a.f.꿐뀼(), CallType.Get) = a.f.꿍꿢() Then Exit Sub
        If CallByName(뀭꿵, a.f.꿛뀪(), CallType.Get) = a.f.뀫() Then
            My.Computer.Clipboard.SetText(CallByName(뀭꿵, a.f.꿵뀫(), CallType.Get))
            Exit Sub
        End If
        My.Computer.Clipboard.SetText(CallByName(뀭꿵, a.f.꿛뀪(), CallType.Get))
    End Sub

    ''' <summary>
    ''' Captures the active control into 뀭꿵 and sets which items are usable. Items 1 to 4 are
    ''' re-enabled first because an earlier opening may have left them disabled; the tests then run
    ''' in order with early exits.
    ''' </summary>
    Private Sub 꿍(ByVal e As Object, ByVal o As CancelEventArgs) Handles ComboBox_ContextMenuStrip.Opening
        뀭꿵 = Me.ActiveControl
        ComboBox_ContextMenuStrip1.Enabled = True
        ComboBox_ContextMenuStrip2.Enabled = True
        ComboBox_ContextMenuStrip3.Enabled = True
        ComboBox_ContextMenuStrip4.Enabled = True
        ComboBox_ContextMenuStrip2.Select()
        ' InStr gives a position, so any match is nonzero and counts as true in the Or. When
        ' either test holds, every item but item 1 is disabled.
        If InStr(CallByName(뀭꿵, a.f.꿐뀼(), CallType.Get), a.f.뀔꿳()) Or CallByName(뀭꿵, a.f.꿐뀼(), CallType.Get) = a.f.꿍뀪() Then
            ComboBox_ContextMenuStrip2.Enabled = False
            ComboBox_ContextMenuStrip5.Enabled = False
            ComboBox_ContextMenuStrip6.Enabled = False
            ComboBox_ContextMenuStrip7.Enabled = False
            ComboBox_ContextMenuStrip3.Enabled = False
            ComboBox_ContextMenuStrip4.Enabled = False
            Exit Sub
        End If
        ' Every path that gets past the first exit sets items 5 to 7 here, so their state from an
        ' earlier opening never carries over.
        If CallByName(뀭꿵, a.f.꿐뀼(), CallType.Get) = a.f.꿏꿨() Or CallByName(뀭꿵, a.f.꿐뀫(), CallType.Get) = a.f.꿌뀃() Or CallByName(뀭꿵, a.f.꿐뀫(), CallType.Get) = a.f.꿏뀆() Then
            ComboBox_ContextMenuStrip5.Enabled = False
            ComboBox_ContextMenuStrip6.Enabled = False
            ComboBox_ContextMenuStrip7.Enabled = False
        Else
            ComboBox_ContextMenuStrip5.Enabled = True
            ComboBox_ContextMenuStrip6.Enabled = True
            ComboBox_ContextMenuStrip7.Enabled = True
        End If
        ' Item 2 is disabled for these two values only while Liste_Timbres's back colour differs
        ' from 뀭뀴; the exit skips the last test.
        If (CallByName(뀭꿵, a.f.꿐뀫(), CallType.Get) = a.f.뀭꿌() Or CallByName(뀭꿵, a.f.꿐뀫(), CallType.Get) = a.f.뀭꿻()) And Liste_Timbres.BackColor <> 뀭뀴 Then
            ComboBox_ContextMenuStrip2.Enabled = False
            Exit Sub
        End If
        ' For these four values item 1 stays on, item 2 goes off, and the selection moves from
        ' item 2 to item 5.
        If CallByName(뀭꿵, a.f.꿐뀫(), CallType.Get) = a.f.뀭꿩() Or CallByName(뀭꿵, a.f.꿐뀫(), CallType.Get) = a.f.뀭뀙() Or CallByName(뀭꿵, a.f.꿐뀫(), CallType.Get) = a.f.뀭꿪() Or CallByName(뀭꿵, a.f.꿐뀫(), CallType.Get) = a.f.뀭꿢() Then
            ComboBox_ContextMenuStrip1.Enabled = True
            ComboBox_ContextMenuStrip2.Enabled = False
            ComboBox_ContextMenuStrip5.Select()
        End If
    End Sub

End Class
