Imports System.Data.OleDb
Imports System.IO

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Private zf As String
    Private zq As String

    Private zx As String

    Private 꿍꿋 As Boolean
    Private 꿍뀷 As Boolean
    Private 꿍뀕 As Boolean

    Private 꿍꿞 As Object
    Private 꿍뀥 As Integer
    Private ReadOnly 꿍꿘 As Object
    Private ReadOnly 꿍꿕 As Object
    Private ReadOnly 꿍뀋 As Object
    '
    Private 뀭꿝 As String
    Private 뀭꿮 As String
    Private 뀭꿜 As String
    Private 뀭꿭 As String
    Private 뀭뀰 As String
    Private 뀭뀻 As String
    '
    Private ReadOnly 뀭뀂 As Object
    '
    Private 뀭뀧 As Double

    '
    Private 뀭뀝 As Integer

    '
    Private 뀭꿉 As Object
    Private 뀭뀒 As Object

#Region "Fermeture de l'application"

    Private Sub Collector_FormClosed(ByVal e As Object, ByVal o As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Any exception anywhere in this handler is swallowed here, so a failure part way through
        ' silently skips the remaining file copies and registry writes.
        Try
            Dim Bip_Actif As Boolean
            '
            If Me.꿠.Enabled = False And Not Me.꿠.SelectedIndex = 7 Then
                Me.BddTimbres.Close()
                Me.Label_ExportMC.Visible = False
                ' The number 꿍뀥 is written with Trim(Str()), because Str puts a leading space on
                ' positive numbers: 3 gives " 3", then "3".
                Dim Dossier_Temp As String = Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(꿍뀥))) & Base64.mdb
                If File.Exists(Dossier_Temp) Then
                    Try
                        ' Opening and closing the connection checks that the database can be read
                        ' before it is copied; if Open throws, the copy and success message are
                        ' skipped and the failure path below runs.
                        Me.BddTimbres = New OleDbConnection(Base64.Get1S & Trim(Str(CInt(꿍뀥))) & Base64.mdb)
                        Me.BddTimbres.Open()
                        Me.BddTimbres.Close()
                        File.Copy(Dossier_Temp, Me.Dossier_Appli & Base64.xa, True)
                        MsgBox(Base64.msgBox1 & Trim(Str(CInt(꿍뀥))) & Base64.msgBox2 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(꿍뀥))) & Base64.mdb), DateFormat.LongDate) & Base64.msgBox9 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(꿍뀥))) & Base64.mdb), DateFormat.ShortTime) & Base64.msgBox6, MsgBoxStyle.Exclamation, Base64.msgBox7)
                        ' On success the rest of the handler, including the option saving, is
                        ' skipped.
                        Exit Sub
                    Catch ex As System.Exception
                    End Try
                End If
                ' Reached when the first database is missing or could not be opened or copied; the
                ' second database is then tried.
                MsgBox(Base64.msgBox8 & Trim(Str(CInt(꿍뀥))) & Base64.msgBox2 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(꿍뀥))) & Base64.mdb), DateFormat.LongDate) & Base64.msgBox9 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(꿍뀥))) & Base64.mdb), DateFormat.ShortTime) & Base64.msgBox4, MsgBoxStyle.Exclamation, Base64.msgBox7)
                If File.Exists(Dossier_Temp) Then
                    File.Delete(Dossier_Temp)
                End If
                '
                Dim Dossier_Temp2 As String = Me.Dossier_Appli & Base64.bd & Trim(Str(CInt(꿍뀥))) & Base64.mdb
                Try
                    Me.BddTimbres = New OleDbConnection(Base64.Get1S2 & Trim(Str(CInt(꿍뀥))) & Base64.mdb)
                    Me.BddTimbres.Open()
                    Me.BddTimbres.Close()
                    ' Base64.xa is overwritten with the second database only if it opened.
                    File.Copy(Dossier_Temp2, Me.Dossier_Appli & Base64.xa, True)
                    MsgBox(Base64.msgBox5 & Trim(Str(CInt(꿍뀥))) & Base64.msgBox2 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.bd & Trim(Str(CInt(꿍뀥))) & Base64.mdb), DateFormat.LongDate) & Base64.msgBox9 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.bd & Trim(Str(CInt(꿍뀥))) & Base64.mdb), DateFormat.ShortTime) & Base64.msgBox6, MsgBoxStyle.Exclamation, Base64.msgBox3)
                Catch ex As System.Exception
                    MsgBox(Base64.msgBox10 & Trim(Str(CInt(꿍뀥))) & Base64.msgBox11, MsgBoxStyle.Exclamation, Base64.msgBox12)
                    If File.Exists(Dossier_Temp2) Then
                        File.Delete(Dossier_Temp2)
                    End If
                    ' As a last resort Base64.xa is restored from Base64.xb; without that file
                    ' only a warning is shown.
                    If File.Exists(Me.Dossier_Appli & Base64.xb) Then
                        File.Copy(Me.Dossier_Appli & Base64.xb, Me.Dossier_Appli & Base64.xa, True)
                    Else
                        MsgBox(Base64.msgBox13, MsgBoxStyle.Exclamation, Base64.msgBox12)
                    End If
                End Try
                ' This branch never saves options or sort criteria.
                Exit Sub
            Else
                ' Read before any control is disabled; it decides below whether the archive prompt
                ' is offered.
                Bip_Actif = Me.뀀뀧.Enabled
                If Me.꿠.SelectedIndex = 1 And (Me.뀩.SelectedItems.Count <> 0 Or Me.뀩뀍.SelectedItems.Count <> 0 Or Me.뀩꿠.SelectedItems.Count <> 0 Or Me.뀩꿞.SelectedItems.Count <> 0) Then Me.Lister()
                '
                Me.뀭뀧 = -1
                Me.꿠.SelectedIndex = 0
                Me.뀀.Enabled = False
                Me.꿨.Enabled = False
                Me.뀙.Enabled = False
                Me.뀇.Enabled = False
                Me.꿼.Enabled = False
                Me.뀀뀓.Enabled = False
                Me.뀀뀷.Enabled = False
                Me.꿫.Enabled = False
                Me.꿇꿧.Enabled = False
                Me.Cursor = Cursors.WaitCursor
                Me.ControlBox = False
                ' Repaints the disabled controls and wait cursor before the long work that
                ' follows.
                Me.Refresh()
                '
                Me.Récup_POCHETTES()
                Me.Récup_TEXTES()
                '
                In_Work.Close()

                Me.BddTimbres.Close()
                If Not Me.Ne_Pas_Archiver And Not Bip_Actif Then
                    ' Offered only when archiving is not suppressed and 뀀뀧 was disabled at the
                    ' start.
                    If MsgBox(Base64.msgBox14 & Trim(Str(CInt(꿍뀥))) & Base64.msgBox15, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, Base64.msgBox16) = MsgBoxResult.Yes Then
                        Menu_Export_Collector(Nothing, Nothing)
                    End If
                End If
                '
                Me.뀩꿮.Visible = True
                Me.Récup_Clause_Du_Registre(Me.zf)
                '
                If File.Exists(Me.Dossier_Appli & Base64.precision_date_) Then
                    ' File.Move throws if the target exists, so the old database is deleted first.
                    If File.Exists(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(꿍뀥))) & Base64.mdb) Then 'Si la base existe.
                        File.Delete(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(꿍뀥))) & Base64.mdb)
                    End If
                    File.Move(Me.Dossier_Appli & Base64.precision_date_, Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(꿍뀥))) & Base64.mdb)
                End If

                ' The text is saved only over an existing file, and a failed save is ignored.
                Try
                    If File.Exists(Me.Dossier_Appli & Base64.TexteDansContactEtRecherche) Then
                        Me.꿷.SaveFile(Me.Dossier_Appli & Base64.TexteDansContactEtRecherche, RichTextBoxStreamType.RichText)
                    End If
                Catch
                End Try
                '
                Dim Chaîne_Options As String = CStr(Me.뀼.CheckState) & CStr(Me.뀉.CheckState) & CStr(Me.뀞.CheckState) & CStr(Me.꿴.CheckState) & CStr(Me.꿉.CheckState) & CStr(Me.뀿.CheckState) & CStr(Me.뀛.CheckState) & CStr(Me.뀠.CheckState) & CStr(Me.뀀꿐.CheckState) & CStr(Me.뀀뀟.CheckState) & CStr(Me.뀀꿅.CheckState) & CStr(Me.뀀꿘.CheckState) & CStr(Me.꿇뀏.CheckState) & CStr(Me.꿇꿳.CheckState)
                Dim Chaîne_Critère As String
                ' Values under 10 get the Base64.ts prefix; 10 and above are stored as they are.
                If Me.뀀꿲.Value < 10 Then
                    Chaîne_Critère = Base64.ts & Me.뀀꿲.Value
                Else
                    Chaîne_Critère = Me.뀀꿲.Value
                End If
                Dim Chaîne_Onglet_Préféré As Object = Me.뀀뀉.Text & Base64.xk & Me.뀀뀋.Text & Base64.xk & Me.뀀꿙.Text & Base64.xk & Me.뀀뀦.Text
                ' The field order and the Base64.xr separators must match whatever reads this
                ' value back.
                Dim Chaîne_Critère2 As String = Me.뀀꿉.Text & Base64.xr & Me.뀀뀕.Text & Base64.xr & Chaîne_Critère & Base64.xr & Me.뀀꿊.Value & Base64.xr & Me.뀀뀾.Text.Replace(Base64.hyp5, Base64.lf)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé0, Me.뀩뀷.CheckState)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé1, Me.뀀뀯.CheckState)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé3, Me.뀀끃.CheckState)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé4, Me.뀀꿫.CheckState)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé5, Me.뀀꿠.Text)
                ' Chaîne_Options holds one digit per check box (0 unchecked, 1 checked, 2
                ' indeterminate) in fixed order, 14 characters, e.g. "10000000000000".
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé6, Chaîne_Options)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé7, Chaîne_Critère2)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé8, Me.뀀뀲.CheckState)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé9, Me.뀩꿬.CheckState)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé10, Chaîne_Onglet_Préféré)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé12, Me.꿇뀋.CheckState)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé13, Me.뀭뀝)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé14, CStr(Me.꿒뀀.SelectedIndex).Replace(Base64.hyp4, Base64.ts))
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé15, Me.꿒뀴.CheckState)
                My.Computer.Registry.SetValue(Me.꿍꿕, Base64.clé17, Me.꿍뀭.CheckState)
                '
                '
                If Not IsNothing(Me.뀭꿝) Then
                    ' The six values are written together, and only when 뀭꿝 has been set.
                    My.Computer.Registry.SetValue(Me.꿍뀋, Base64.clé7phil, Me.뀭꿝)
                    My.Computer.Registry.SetValue(Me.꿍뀋, Base64.clé8phil, Me.뀭꿮)
                    My.Computer.Registry.SetValue(Me.꿍뀋, Base64.clé9phil, Me.뀭꿜)
                    My.Computer.Registry.SetValue(Me.꿍뀋, Base64.clé10phil, Me.뀭꿭)
                    My.Computer.Registry.SetValue(Me.꿍뀋, Base64.clé11phil, Me.뀭뀰)
                    My.Computer.Registry.SetValue(Me.꿍뀋, Base64.clé12phil, Me.뀭뀻)
                End If
                'Sauvegarde de mon dernier critère de tri.
                If (CallByName(Me.꿍꿞, Base64.xm, CallType.Get, 0, 16) <> Me.뀭뀂) And (Me.꿒꿾.Text <> Base64.lf) Then
                    My.Computer.Registry.SetValue(Me.꿍꿘, Base64.critère_tri, Me.꿒꿾.Text)
                End If
                Dim critère_av_tri As Object = My.Computer.Registry.GetValue(Me.꿍꿘, Base64.critère_av_tri, Nothing)
                ' When the current criterion equals Base64.lf, the previously stored one is put
                ' back in both the registry and the text box.
                If (critère_av_tri <> Base64.lf) And (Me.꿒꿾.Text = Base64.lf) Then
                    My.Computer.Registry.SetValue(Me.꿍꿘, Base64.critère_tri, critère_av_tri)
                    Me.꿒꿾.Text = critère_av_tri
                End If
                '
                If File.Exists(Me.Dossier_Appli & Base64.TextesDeDédicaceSoumis) Then
                    File.Copy(Me.Dossier_Appli & Base64.TextesDeDédicaceSoumis, Me.Dossier_Appli & Base64.xd, True)
                    Me.Vérification_Dédicace_Cache()
                End If
                '
                If File.Exists(Me.Dossier_Appli & Base64.TexteDansContactEtRecherche) Then
                    File.Copy(Me.Dossier_Appli & Base64.TexteDansContactEtRecherche, Me.Dossier_Appli & Base64.xh, True)
                End If
            End If
        Catch ex As System.Exception
        End Try
    End Sub

#End Region

#Region "Sélection d'un Timbre"

    ''' <summary>
    ''' 뀭뀧 is set to -1 while the form is closing, which sends the view back to tab 0.
    ''' </summary>
    Private Sub FtpClient_DownloadFileCompleted(ByVal e As Object, ByVal o As System.EventArgs) Handles FtpClient.DownloadFileCompleted
        If Me.뀭뀧 < 0 Then
            Me.꿠.SelectedIndex = 0
            Exit Sub
        End If
        If Me.뀝.Enabled = False Then
            Me.꿠.SelectedIndex = 2
        End If
    End Sub

    Private Sub FtpClientUpload_UploadFileCompleted(ByVal e As Object, ByVal o As System.EventArgs) Handles FtpClientUpload.UploadFileCompleted
        If Me.뀭뀧 < 0 Then
            Me.꿠.SelectedIndex = 0
            Exit Sub
        End If
        If Me.뀝.Enabled = False Then
            Me.꿠.SelectedIndex = 2
        Else
            ' One-shot flag: it is cleared below on every path once 뀝 is enabled.
            If Me.꿍꿋 = True Then
                If Me.뀭꿉 <> Base64.lf Then
                    Me.zq = Base64.insertion
                    Me.꿍꿎()
                    If Me.Choix_Pays <> Base64.lf And Me.Choix_Lot = Base64.lf Then
                        Me.꿍뀃()
                        Me.꿍꿹()
                        Me.꿍뀌()
                    End If
                    If Me.Choix_Lot <> Base64.lf Then
                        Me.꿍꿵()
                        Me.zx = Me.꿇.Items(0)
                        Me.꿍꿹()
                        Me.Choix_Référence = Me.뀩.Items(0)
                        Me.꿍뀌()
                    End If
                    ' Cleared so that the next upload takes the Recharger_Sélection path.
                    Me.뀭꿉 = Base64.lf
                    Me.뀭뀒 = Base64.lf
                Else
                    Me.Recharger_Sélection()
                    꿍뀕 = False
                    꿍뀷 = True
                End If
            End If
            Me.꿍꿋 = False
        End If
    End Sub

    ''' <summary>
    ''' The four selections are captured before anything is reloaded, so they can be reapplied
    ''' afterwards.
    ''' </summary>
    Private Sub Recharger_Sélection()
        Dim Pays_Sélectionné As Object = Me.꿒.SelectedItem
        Dim Lot_Sélectionné As Object = Me.꿤.SelectedItem
        Dim Sélection_Liste As Object = Me.꿇.SelectedItem
        Dim Référence_Sélectionnée As Object = Me.뀩.SelectedItem
        꿍뀕 = False
        꿍뀷 = True
        Using Me.BddTimbres
            Try
                ' BeginTransaction needs BddTimbres open; otherwise the exception is caught and
                ' only Close runs.
                Me.ConnectBddTimbres = Me.BddTimbres.BeginTransaction()
                Me.RequeteBddTimbres.Connection = Me.BddTimbres
                Me.RequeteBddTimbres.Transaction = Me.ConnectBddTimbres
                Me.RequeteBddTimbres.CommandText = Base64.requête1
                Me.RequeteBddTimbres.ExecuteNonQuery()
                Me.ConnectBddTimbres.Commit()
                Me.BddTimbres.Close()
            Catch ex As System.Exception
                Me.BddTimbres.Close()
            End Try
        End Using
        ' A new connection is needed because the Using block disposed the previous one.
        Me.BddTimbres = New OleDbConnection(Base64.Get1S3)
        Me.BddTimbres.Open()
        Try
            Me.꿍꿎()
            Me.zq = Base64.insertion
            ' A selected lot takes precedence; the country is reapplied only when no lot is
            ' selected.
            If (Pays_Sélectionné <> Base64.lf) And (Lot_Sélectionné = Base64.lf) Then
                Me.Choix_Pays = CStr(Pays_Sélectionné)
                Me.꿍뀃()
                Me.꿒.SelectedItem = Pays_Sélectionné
            ElseIf Lot_Sélectionné <> Base64.lf Then
                Me.Choix_Lot = CStr(Lot_Sélectionné)
                Me.꿍꿵()
            End If
            ' The list entry and the reference are restored after the country or lot, in that
            ' order.
            Me.zx = CStr(Sélection_Liste)
            Me.꿍꿹()
            Me.Choix_Référence = CStr(Référence_Sélectionnée)
            Me.꿍뀌()
        Catch ex As System.Exception
        End Try
    End Sub
#End Region

End Class
