' Closes the Collector form and keeps the catalogue tab in step with the current selection. On
' closing, when Onglets is disabled and not on tab 7, it tries to recover a base that can be
' opened and copy it over Base64.xa. In every other case it resets the form, may archive, and then
' saves options and texts to files and to the registry under Cle_Application. The tab handlers
' send the user back to tab 0 while 뀭뀧 is negative, and to tab 2 while DataGrid_Listes is
' disabled. On entering the catalogue tab, a stored choice is replayed through the list handlers,
' or Recharger_Sélection runs a query and restores the previous selection.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' zf is saved as the last work file on closing, zq is set to Base64.insertion before each
    ''' replay, and zx holds the year selection read by Reference_SelectedIndexChanged.
    ''' </summary>
    Private zf As String
    Private zq As String

    Private zx As String

    ''' <summary>
    ''' 꿍꿋 is the one-shot flag read by TabPageCatalogue_Enter; 꿍뀷 and 꿍뀕 are set to True and False
    ''' on each reload.
    ''' </summary>
    Private 꿍꿋 As Boolean
    Private 꿍뀷 As Boolean
    Private 꿍뀕 As Boolean

    ''' <summary>
    ''' Number put into the names of the per-binder base files, between Base64.pk or Base64.bd and
    ''' Base64.mdb.
    ''' </summary>
    Private Index_Classeur_Courant As Integer
    ''' <summary>
    ''' All three read-only fields start with the same value, Cle_Application.
    ''' </summary>
    Private ReadOnly 꿍꿘 As Object = Cle_Application
    Private ReadOnly 꿍꿕 As Object = Cle_Application
    Private ReadOnly 꿍뀋 As Object = Cle_Application
    '
    Private 뀭꿝 As String
    ''' <summary>
    ''' 뀭꿝 to 뀭뀻 are written to six registry values on closing, but only when 뀭꿝 is not Nothing.
    ''' </summary>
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
    ''' <summary>
    ''' A 뀭꿉 that differs from Base64.lf makes TabPageCatalogue_Enter replay the stored choice;
    ''' after the replay, 뀭꿉 and 뀭뀒 are both set back to Base64.lf.
    ''' </summary>
    Private 뀭뀒 As Object

#Region "Fermeture de l'application"

    ''' <summary>
    ''' The whole body sits in a Try with an empty Catch, so any failure ends the close handling
    ''' without a message. The first branch recovers a base, and the second does the normal save.
    ''' </summary>
    Private Sub Collector_FormClosed(ByVal e As Object, ByVal o As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Dim Bip_Actif As Boolean
            '
            If Me.Onglets.Enabled = False And Not Me.Onglets.SelectedIndex = 7 Then
                ' The null-conditional call skips Close when BddTimbres is Nothing.
                Me.BddTimbres?.Close()
                Me.Label_ExportMC.Visible = False
                ' The number Index_Classeur_Courant is written with Trim(Str()), because Str puts a leading space on
                ' positive numbers: 3 gives " 3", then "3".
                Dim Dossier_Temp As String = Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb
                If File.Exists(Dossier_Temp) Then
                    Try
                        ' Opening and closing a connection to the backup proves it can be opened
                        ' before it overwrites Base64.xa.
                        Me.BddTimbres = New OleDbConnection(Base64.Get1S & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb)
                        Me.BddTimbres.Open()
                        Me.BddTimbres.Close()
                        File.Copy(Dossier_Temp, Me.Dossier_Appli & Base64.xa, True)
                        MsgBox(Base64.msgBox1 & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.msgBox2 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb), DateFormat.LongDate) & Base64.msgBox9 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb), DateFormat.ShortTime) & Base64.msgBox6, MsgBoxStyle.Exclamation, Base64.msgBox7)
                        ' On success the handler stops here. If Open or Copy throws, the empty
                        ' Catch drops through to the second attempt.
                        Exit Sub
                    Catch ex As System.Exception
                    End Try
                End If
                ' Reached when the backup is missing or could not be opened. After the message,
                ' the backup file is deleted.
                MsgBox(Base64.msgBox8 & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.msgBox2 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb), DateFormat.LongDate) & Base64.msgBox9 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb), DateFormat.ShortTime) & Base64.msgBox4, MsgBoxStyle.Exclamation, Base64.msgBox7)
                If File.Exists(Dossier_Temp) Then
                    File.Delete(Dossier_Temp)
                End If
                '
                Dim Dossier_Temp2 As String = Me.Dossier_Appli & Base64.bd & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb
                ' Second attempt, with the Base64.bd file and Base64.Get1S2. On failure that file
                ' is deleted and Base64.xb, when it exists, is copied over Base64.xa.
                Try
                    Me.BddTimbres = New OleDbConnection(Base64.Get1S2 & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb)
                    Me.BddTimbres.Open()
                    Me.BddTimbres.Close()
                    File.Copy(Dossier_Temp2, Me.Dossier_Appli & Base64.xa, True)
                    MsgBox(Base64.msgBox5 & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.msgBox2 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.bd & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb), DateFormat.LongDate) & Base64.msgBox9 & FormatDateTime(File.GetLastWriteTime(Me.Dossier_Appli & Base64.bd & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb), DateFormat.ShortTime) & Base64.msgBox6, MsgBoxStyle.Exclamation, Base64.msgBox3)
                Catch ex As System.Exception
                    MsgBox(Base64.msgBox10 & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.msgBox11, MsgBoxStyle.Exclamation, Base64.msgBox12)
                    If File.Exists(Dossier_Temp2) Then
                        File.Delete(Dossier_Temp2)
                    End If
                    If File.Exists(Me.Dossier_Appli & Base64.xb) Then
                        File.Copy(Me.Dossier_Appli & Base64.xb, Me.Dossier_Appli & Base64.xa, True)
                    Else
                        MsgBox(Base64.msgBox13, MsgBoxStyle.Exclamation, Base64.msgBox12)
                    End If
                End Try
                ' Both recovery outcomes leave here, so the normal save below never runs in this
                ' branch.
                Exit Sub
            Else
                ' Read before any other change; a True value later skips the archive prompt.
                Bip_Actif = Me.뀀뀧.Enabled
                ' The choice is reset only on tab 1, and only when one of the four lists has a
                ' selection.
                If Me.Onglets.SelectedIndex = 1 And (Me.Liste_Timbres.SelectedItems.Count <> 0 Or Me.Liste_Timbres2.SelectedItems.Count <> 0 Or Me.ListBox_Mancoliste.SelectedItems.Count <> 0 Or Me.ListBox_Dispoliste.SelectedItems.Count <> 0) Then Me.ReSet_choix_theme_pays_mat()
                '
                Me.뀭뀧 = -1
                ' Since 뀭뀧 is now -1, the tab handlers pin Onglets to index 0 while it stays
                ' negative.
                Me.Onglets.SelectedIndex = 0
                Me.Bouton_Ajouter.Enabled = False
                Me.Bouton_Modifier.Enabled = False
                Me.Bouton_Supprimer.Enabled = False
                Me.Bouton_RechActiv.Enabled = False
                Me.Bouton_Exportxls.Enabled = False
                Me.Bouton_Sauvegarde.Enabled = False
                Me.Bouton_Restaurer.Enabled = False
                Me.Bouton_ImportBdd.Enabled = False
                Me.Bouton_Exportmdb.Enabled = False
                ' The wait cursor, the hidden ControlBox and the forced Refresh show the busy
                ' state before the long steps that follow.
                Me.Cursor = Cursors.WaitCursor
                Me.ControlBox = False
                Me.Refresh()
                '
                Me.Récup_POCHETTES()
                Me.Récup_TEXTES()
                '
                My.Forms.MiseEnPage.Close()

                Me.BddTimbres.Close()
                ' The prompt comes up only when Ne_Pas_Archiver is False and 뀀뀧 was disabled. Yes
                ' copies Base64.xa into the numbered backup through Menu_Export_Collector.
                If Not Me.Ne_Pas_Archiver And Not Bip_Actif Then
                    If MsgBox(Base64.msgBox14 & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.msgBox15, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, Base64.msgBox16) = MsgBoxResult.Yes Then
                        Menu_Export_Collector(Nothing, Nothing)
                    End If
                End If
                '
                Me.뀩꿮.Visible = True
                Me.Récup_Clause_Du_Registre(Me.zf)
                '
                If File.Exists(Me.Dossier_Appli & Base64.precision_date_) Then
                    If File.Exists(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb) Then 'Si la base existe.
                        File.Delete(Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb)
                    End If
                    File.Move(Me.Dossier_Appli & Base64.precision_date_, Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb)
                End If

                ' The RichTextBox is saved only over a file that already exists, and errors are
                ' ignored.
                Try
                    If File.Exists(Me.Dossier_Appli & Base64.TexteDansContactEtRecherche) Then
                        Me.RichTextBox.SaveFile(Me.Dossier_Appli & Base64.TexteDansContactEtRecherche, RichTextBoxStreamType.RichText)
                    End If
                Catch
                End Try
                '
                Dim Chaîne_Options As String = CStr(Me.Check1.CheckState) & CStr(Me.Check2.CheckState) & CStr(Me.Check3.CheckState) & CStr(Me.Check4.CheckState) & CStr(Me.Check5.CheckState) & CStr(Me.Check6.CheckState) & CStr(Me.Check7.CheckState) & CStr(Me.Check8.CheckState) & CStr(Me.Check_NO.CheckState) & CStr(Me.Check_Pos_Neg.CheckState) & CStr(Me.Check_Num_Moyen.CheckState) & CStr(Me.Check_Perforation.CheckState) & CStr(Me.Ch_Filigrane_MC.CheckState) & CStr(Me.Check_Fluo_MC.CheckState)
                ' Chaîne_Options holds one CheckState digit (0, 1 or 2) per box, 14 characters in
                ' the order listed. Chaîne_Critère puts Base64.ts before values under 10: 7 gives
                ' Base64.ts & "7", while 12 stays "12".
                Dim Chaîne_Critère As String
                If Me.Recup_Coin_Moy.Value < 10 Then
                    Chaîne_Critère = Base64.ts & Me.Recup_Coin_Moy.Value
                Else
                    Chaîne_Critère = Me.Recup_Coin_Moy.Value
                End If
                ' Four text fields joined by Base64.xk and stored under Base64.clé10.
                Dim Chaîne_Onglet_Préféré As Object = Me.Recup_Val_Moy_Year_Autre.Text & Base64.xk & Me.Recup_Val_Moy_Aut.Text & Base64.xk & Me.Recup_Coin_Aut.Text & Base64.xk & Me.Recup_Val_Period_Aut.Text
                ' Five parts joined by Base64.xr. The "00" format turns 5 into "05", and
                ' Base64.hyp5 in the series text becomes Base64.lf.
                Dim Chaîne_Critère2 As String = Me.Recup_Val_Moy_Annee.Text & Base64.xr & Me.Recup_Val_Moy.Text & Base64.xr & Chaîne_Critère & Base64.xr & Format(Me.Recup_Coin_Lig_Moy.Value, "00") & Base64.xr & Me.Recup_Série_Moy.Text.Replace(Base64.hyp5, Base64.lf)
                ' Check boxes are stored as Integer CheckState values and text fields as strings,
                ' each under its own Base64.clé name.
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé0, CInt(Me.Check_SeNePas.CheckState))
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé1, CInt(Me.CheckBlocage.CheckState))
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé3, CInt(Me.CheckBox_Loupe.CheckState))
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé4, CInt(Me.Couleur_Moyen.CheckState))
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé5, Me.Recup_Onglet.Text)
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé6, Chaîne_Options)
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé7, Chaîne_Critère2)
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé8, CInt(Me.Check_Date_Moy.CheckState))
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé9, CInt(Me.Check_Date_Autre.CheckState))
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé10, Chaîne_Onglet_Préféré)
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé12, CInt(Me.Check_Value_Moy.CheckState))
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé13, Me.뀭뀝)
                ' The index is stored as text, with Base64.hyp4 replaced by Base64.ts.
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé14, CStr(Me.Check_Onglet.SelectedIndex).Replace(Base64.hyp4, Base64.ts))
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé15, CInt(Me.꿒뀴.CheckState))
                My.Computer.Registry.SetValue(Cle_Application, Base64.clé17, CInt(Me.CheckBox_Hors_Connexion.CheckState))
                '
                '
                If Not IsNothing(Me.뀭꿝) Then
                    ' Only 뀭꿝 is tested; the other five are written whatever they hold.
                    My.Computer.Registry.SetValue(Cle_Application, Base64.clé7phil, Me.뀭꿝)
                    My.Computer.Registry.SetValue(Cle_Application, Base64.clé8phil, Me.뀭꿮)
                    My.Computer.Registry.SetValue(Cle_Application, Base64.clé9phil, Me.뀭꿜)
                    My.Computer.Registry.SetValue(Cle_Application, Base64.clé10phil, Me.뀭꿭)
                    My.Computer.Registry.SetValue(Cle_Application, Base64.clé11phil, Me.뀭뀰)
                    My.Computer.Registry.SetValue(Cle_Application, Base64.clé12phil, Me.뀭뀻)
                End If
                'Sauvegarde de mon dernier critère de tri.
                If (CallByName(Me.C_Enregistrement_Config, Base64.xm, CallType.Get, 0, 16) <> Me.뀭뀂) And (Me.꿒꿾.Text <> Base64.lf) Then
                    ' Written only when the late-bound Base64.xm property of
                    ' C_Enregistrement_Config, read with 0 and 16, differs from 뀭뀂, and 꿒꿾 is not
                    ' Base64.lf.
                    My.Computer.Registry.SetValue(Cle_Application, Base64.critère_tri, Me.꿒꿾.Text)
                End If
                Dim critère_av_tri As Object = My.Computer.Registry.GetValue(Cle_Application, Base64.critère_av_tri, Nothing)
                ' When the box is Base64.lf but a value is stored under Base64.critère_av_tri,
                ' that value is copied back to Base64.critère_tri and to the box.
                If (critère_av_tri <> Base64.lf) And (Me.꿒꿾.Text = Base64.lf) Then
                    My.Computer.Registry.SetValue(Cle_Application, Base64.critère_tri, critère_av_tri)
                    Me.꿒꿾.Text = critère_av_tri
                End If
                '
                If File.Exists(Me.Dossier_Appli & Base64.TextesDeDédicaceSoumis) Then
                    ' The copy comes before Vérification_Dédicace_Cache, because the attribute
                    ' change needs the file to exist.
                    File.Copy(Me.Dossier_Appli & Base64.TextesDeDédicaceSoumis, Me.Dossier_Appli & Base64.xd, True)
                    Me.Vérification_Dédicace_Cache()
                End If
                '
                If File.Exists(Me.Dossier_Appli & Base64.TexteDansContactEtRecherche) Then
                    ' This copy comes after the RichTextBox save above, so Base64.xh gets the
                    ' content just saved.
                    File.Copy(Me.Dossier_Appli & Base64.TexteDansContactEtRecherche, Me.Dossier_Appli & Base64.xh, True)
                End If
            End If
        Catch ex As System.Exception
        End Try
    End Sub

#End Region

#Region "Sélection d'un Timbre"

    ''' <summary>
    ''' Setting SelectedIndex raises this event again. The second pass sets the same index, so
    ''' nothing more happens.
    ''' </summary>
    Private Sub Onglets_SelectedIndexChanged(ByVal e As Object, ByVal o As System.EventArgs) Handles Onglets.SelectedIndexChanged
        If Me.뀭뀧 < 0 Then
            Me.Onglets.SelectedIndex = 0
            Exit Sub
        End If
        If Me.DataGrid_Listes.Enabled = False Then
            Me.Onglets.SelectedIndex = 2
        End If
    End Sub

    ''' <summary>
    ''' Same guards as Onglets_SelectedIndexChanged; after them the catalogue selection is replayed.
    ''' </summary>
    Private Sub TabPageCatalogue_Enter(ByVal e As Object, ByVal o As System.EventArgs) Handles TabPageCatalogue.Enter
        If Me.뀭뀧 < 0 Then
            Me.Onglets.SelectedIndex = 0
            Exit Sub
        End If
        If Me.DataGrid_Listes.Enabled = False Then
            Me.Onglets.SelectedIndex = 2
        Else
            ' One-shot flag: it is cleared below on every path once DataGrid_Listes is enabled.
            If Me.꿍꿋 = True Then
                ' Country path when Choix_Pays is set and Choix_Lot is Base64.lf. Lot path when
                ' Choix_Lot is set, taking the first year and the first stamp.
                If Me.뀭꿉 <> Base64.lf Then
                    Me.zq = Base64.insertion
                    Me.Chargement_Choix()
                    If Me.Choix_Pays <> Base64.lf And Me.Choix_Lot = Base64.lf Then
                        Me.Pays_SelectedIndexChanged(Nothing, Nothing)
                        Me.Reference_SelectedIndexChanged(Nothing, Nothing)
                        Me.Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
                    End If
                    If Me.Choix_Lot <> Base64.lf Then
                        Me.Choix_Lots_Click(Nothing, Nothing)
                        ' Items(0) needs Liste_Années, and later Liste_Timbres, to hold at least
                        ' one item after Choix_Lots_Click.
                        Me.zx = Me.Liste_Années.Items(0)
                        Me.Reference_SelectedIndexChanged(Nothing, Nothing)
                        Me.Choix_Référence = Me.Liste_Timbres.Items(0)
                        Me.Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
                    End If
                    ' Cleared so that the next entry goes through Recharger_Sélection instead.
                    Me.뀭꿉 = Base64.lf
                    Me.뀭뀒 = Base64.lf
                Else
                    ' Recharger_Sélection sets the same two flag values itself.
                    Me.Recharger_Sélection()
                    꿍뀕 = False
                    꿍뀷 = True
                End If
            End If
            Me.꿍꿋 = False
        End If
    End Sub

    ''' <summary>
    ''' Reruns Base64.requête1 on a fresh connection, then feeds the saved selection back through
    ''' the list handlers.
    ''' </summary>
    Private Sub Recharger_Sélection()
        ' The four selections are taken before any reload so they can be passed back afterwards.
        Dim Pays_Sélectionné As Object = Me.Liste_Pays.SelectedItem
        Dim Lot_Sélectionné As Object = Me.Liste_Lots_Thèmes.SelectedItem
        Dim Sélection_Liste As Object = Me.Liste_Années.SelectedItem
        Dim Référence_Sélectionnée As Object = Me.Liste_Timbres.SelectedItem
        꿍뀕 = False
        꿍뀷 = True
        ' Using disposes BddTimbres at End Using, which is why a new connection is built
        ' afterwards.
        Using Me.BddTimbres
            Try
                ' BeginTransaction needs BddTimbres open; otherwise the exception is caught, the
                ' connection closed and the error shown.
                Me.ConnectBddTimbres = Me.BddTimbres.BeginTransaction()
                Me.RequeteBddTimbres.Connection = Me.BddTimbres
                Me.RequeteBddTimbres.Transaction = Me.ConnectBddTimbres
                ' The query runs as a non-query in a transaction, and the commit comes before
                ' Close.
                Me.RequeteBddTimbres.CommandText = Base64.requête1
                Me.RequeteBddTimbres.ExecuteNonQuery()
                Me.ConnectBddTimbres.Commit()
                Me.BddTimbres.Close()
            Catch ex As System.Exception
                Me.BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End Using
        ' The new connection is left open for the handlers that follow.
        Me.BddTimbres = New OleDbConnection(Base64.Get1S3)
        Me.BddTimbres.Open()
        ' The empty Catch drops any failure during the replay without a message.
        Try
            Me.Chargement_Choix()
            Me.zq = Base64.insertion
            ' A country is restored only when no lot was selected; otherwise a selected lot is
            ' restored through Choix_Lots_Click.
            If (Pays_Sélectionné <> Base64.lf) And (Lot_Sélectionné = Base64.lf) Then
                Me.Choix_Pays = CStr(Pays_Sélectionné)
                Me.Pays_SelectedIndexChanged(Nothing, Nothing)
                ' Liste_Pays is reselected after the handler has run.
                Me.Liste_Pays.SelectedItem = Pays_Sélectionné
            ElseIf Lot_Sélectionné <> Base64.lf Then
                Me.Choix_Lot = CStr(Lot_Sélectionné)
                Me.Choix_Lots_Click(Nothing, Nothing)
            End If
            ' zx and Choix_Référence must be set before their handlers, which read them.
            Me.zx = CStr(Sélection_Liste)
            Me.Reference_SelectedIndexChanged(Nothing, Nothing)
            Me.Choix_Référence = CStr(Référence_Sélectionnée)
            Me.Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
        Catch ex As System.Exception
        End Try
    End Sub
#End Region

#Region "Archivage"

    ''' <summary>
    ''' Archive le classeur courant : copie la base dans la sauvegarde du classeur (Base64.pk, numéro,
    ''' Base64.mdb), celle que la fermeture restaure quand la base ne s'ouvre plus.
    ''' </summary>
    Private Sub Menu_Export_Collector(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Overwrites the backup. With Index_Classeur_Courant at 3 the target is Dossier_Appli &
        ' Base64.pk & "3" & Base64.mdb; if Base64.xa is missing, File.Copy throws.
        File.Copy(Me.Dossier_Appli & Base64.xa, Me.Dossier_Appli & Base64.pk & Trim(Str(CInt(Index_Classeur_Courant))) & Base64.mdb, True)
    End Sub

    ''' <summary>
    ''' Garde dans le registre le dernier fichier de travail, quand il y en a un.
    ''' </summary>
    Private Sub Récup_Clause_Du_Registre(ByVal Fichier As String)
        ' A Fichier equal to Base64.lf leaves the registry value as it was.
        If Fichier <> Base64.lf Then My.Computer.Registry.SetValue(Cle_Application, Base64.dernier_fichier, Fichier)
    End Sub

    ''' <summary>
    ''' La copie des dédicaces (Base64.xd) reste un fichier caché.
    ''' </summary>
    Private Sub Vérification_Dédicace_Cache()
        ' Hidden is OR'ed into the current attributes, so the other attributes are kept.
        File.SetAttributes(Me.Dossier_Appli & Base64.xd, File.GetAttributes(Me.Dossier_Appli & Base64.xd) Or FileAttributes.Hidden)
    End Sub

#End Region

End Class
