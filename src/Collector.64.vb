' Partial code of the Collector form that runs statistics queries, fills the agent and attachment
' lists, sorts attachment files, checks and stores a path, and swaps in hover help text. All
' database work goes through commands created on BddTimbres, and every literal, SQL fragment and
' message comes from Language.Item by index. AfficheStatistiques stores its count and totals in
' the class fields 꿍뀦, 꿍뀉 and 꿍뀲, which the display lines then format. ChargeAgent fills Agent as
' its dropdown opens, and ClickVoirPJ reads Agent and Mois to decide whether the chosen folder is
' a month or an agent. ClickDesign reads and writes registry values under Cle_Application and
' keeps the last accepted path in 꿍꿔.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits Form

    ''' <summary>
    ''' Holds the registry value read in ClickDesign, which is then removed from txtFTPCreerDossier
    ''' as part of the prefix Language.Item(122) + 꿍끁.
    ''' </summary>
    Private 꿍끁 As Object
    ''' <summary>
    ''' Result of Requete1 in AfficheStatistiques, or 0 when the query returns DBNull; shown as
    ''' currency in TimbreV.
    ''' </summary>
    Private 꿍뀉 As Double
    ''' <summary>
    ''' Result of Requete2, or 0 on DBNull; shown as the first currency amount in ProdsV.
    ''' </summary>
    Private 꿍뀲 As Double
    ''' <summary>
    ''' Count from Requete, or 0 on DBNull; it is the divisor of the average basket and the total
    ''' the partial count is taken from.
    ''' </summary>
    Private 꿍뀦 As Integer


    ''' <summary>
    ''' Builds six scalar queries for the chosen year, filtered either by month or by agent, runs
    ''' each one once for its value and writes the formatted results into five labels.
    ''' </summary>
    Private Sub AfficheStatistiques() Handles Bouton_Statistiques.Click
        Dim Requete As OleDbCommand = BddTimbres.CreateCommand()
        Dim Requete1 As OleDbCommand = BddTimbres.CreateCommand()
        Dim Requete2 As OleDbCommand = BddTimbres.CreateCommand()
        Dim Requete3 As OleDbCommand = BddTimbres.CreateCommand()
        Dim Requete4 As OleDbCommand = BddTimbres.CreateCommand()
        Dim Requete5 As OleDbCommand = BddTimbres.CreateCommand()
        Dim MontantVentes As Object
        Dim MoisChoisi, AgentChoisi As String
        Dim AnneeChoisie As Integer
        Dim NbTimbresTotal As Integer
        Dim NbPartiel As Integer

        MoisChoisi = Mois.SelectedItem
        AgentChoisi = Agent.SelectedItem
        ' With no year selected, Nothing converts to Integer 0, which takes the message-only
        ' branch below and runs no query.
        AnneeChoisie = Annee.SelectedItem
        ' A year alone gives the statistics of all its months.
        If MoisChoisi = Language.Item(0) And AgentChoisi = Language.Item(0) Then MoisChoisi = Language.Item(125)

        If AnneeChoisie = 0 Then

            NbTimbres.Text = Language.Item(1)

        Else

            ' The agent block runs after this one, so when both a month and an agent are chosen
            ' the agent queries replace these six.
            If MoisChoisi <> Language.Item(0) Then
                Requete.CommandText = Language.Item(2) & GetStringSQL(MoisChoisi) & Language.Item(3) & CStr(AnneeChoisie) & Language.Item(4)
                Requete5.CommandText = Language.Item(5) & GetStringSQL(MoisChoisi) & Language.Item(3) & CStr(AnneeChoisie) & Language.Item(4)
                Requete1.CommandText = Language.Item(6) & GetStringSQL(MoisChoisi) & Language.Item(3) & CStr(AnneeChoisie) & Language.Item(4)
                Requete2.CommandText = Language.Item(7) & GetStringSQL(MoisChoisi) & Language.Item(3) & CStr(AnneeChoisie) & Language.Item(4)
                Requete3.CommandText = Language.Item(8) & GetStringSQL(MoisChoisi) & Language.Item(3) & CStr(AnneeChoisie) & Language.Item(4)
                Requete4.CommandText = Language.Item(9) & GetStringSQL(MoisChoisi) & Language.Item(3) & CStr(AnneeChoisie) & Language.Item(4)
            End If

            If AgentChoisi <> Language.Item(0) Then
                Requete.CommandText = Language.Item(10) & GetStringSQL(AgentChoisi) & Language.Item(11) & CStr(AnneeChoisie) & Language.Item(4)
                Requete5.CommandText = Language.Item(12) & GetStringSQL(AgentChoisi) & Language.Item(11) & CStr(AnneeChoisie) & Language.Item(4)
                Requete1.CommandText = Language.Item(13) & GetStringSQL(AgentChoisi) & Language.Item(11) & CStr(AnneeChoisie) & Language.Item(4)
                Requete2.CommandText = Language.Item(14) & GetStringSQL(AgentChoisi) & Language.Item(11) & CStr(AnneeChoisie) & Language.Item(4)
                Requete3.CommandText = Language.Item(15) & GetStringSQL(AgentChoisi) & Language.Item(11) & CStr(AnneeChoisie) & Language.Item(4)
                Requete4.CommandText = Language.Item(16) & GetStringSQL(AgentChoisi) & Language.Item(11) & CStr(AnneeChoisie) & Language.Item(4)
            End If


            ' DBNull, as from an aggregate over no rows, becomes 0, so the labels and the average
            ' test below always get a number.
            If Not IsDBNull(Requete.ExecuteScalar) Then
                꿍뀦 = Requete.ExecuteScalar
            Else
                꿍뀦 = 0
            End If

            If Not IsDBNull(Requete5.ExecuteScalar) Then
                NbPartiel = Requete5.ExecuteScalar
            Else
                NbPartiel = 0
            End If

            If Not IsDBNull(Requete1.ExecuteScalar) Then
                꿍뀉 = Requete1.ExecuteScalar
            Else
                꿍뀉 = 0
            End If

            If Not IsDBNull(Requete2.ExecuteScalar) Then
                꿍뀲 = Requete2.ExecuteScalar
            Else
                꿍뀲 = 0
            End If

            If Not IsDBNull(Requete3.ExecuteScalar) Then
                MontantVentes = Requete3.ExecuteScalar
            Else
                MontantVentes = 0
            End If

            NbTimbresTotal = Requete4.ExecuteScalar

            ' The suffix is chosen by count: Language.Item(19) for exactly 1, Language.Item(20)
            ' for 0 or more than 1.
            NbTimbres.Text = Language.Item(17) & CStr(AnneeChoisie) & Language.Item(18) & CStr(NbTimbresTotal) & If(NbTimbresTotal = 1, Language.Item(19), Language.Item(20))
            TimbreV.Text = Language.Item(21) & CStr(AnneeChoisie) & Language.Item(22) & FormatCurrency(꿍뀉, 2, TriState.UseDefault, TriState.True, TriState.True) & Language.Item(68)
            ' The middle figure is the total minus the partial count, e.g. 꿍뀦 = 10 and NbPartiel =
            ' 3 shows 10, 7 and 3.
            TimbresLoc.Text = Language.Item(71) & CStr(꿍뀦) & Language.Item(87) & CStr(꿍뀦 - NbPartiel) & Language.Item(88) & CStr(NbPartiel) & Language.Item(90)
            ProdsV.Text = Language.Item(89) & FormatCurrency(꿍뀲, 2, TriState.UseDefault, TriState.True, TriState.True) & Language.Item(64) & FormatCurrency(MontantVentes, 2, TriState.UseDefault, TriState.True, TriState.True) & Language.Item(68)
            ' The average needs a positive count and a positive amount, so it never divides by
            ' zero; otherwise PanierMoyen gets Language.Item(0). For example, 120 over 4 shows
            ' 30.00.
            If 꿍뀦 > 0 And MontantVentes > 0 Then
                ' Only the label prefix depends on the count: Language.Item(23) above 1,
                ' Language.Item(24) for exactly 1.
                If 꿍뀦 > 1 Then
                    PanierMoyen.Text = Language.Item(23) & FormatCurrency(MontantVentes / 꿍뀦, 2, TriState.UseDefault, TriState.True, TriState.True) & Language.Item(68)
                Else
                    PanierMoyen.Text = Language.Item(24) & FormatCurrency(MontantVentes / 꿍뀦, 2, TriState.UseDefault, TriState.True, TriState.True) & Language.Item(68)
                End If
            Else
                PanierMoyen.Text = Language.Item(0)
            End If
        End If

    End Sub


    ''' <summary>
    ''' The statistics' agent list takes the activities of the lines as it opens, as the line-entry
    ''' list does (Collector.41); so does the attachments list, after its months, whose activities
    ''' ClickVoirPJ finds in the agent list.
    ''' </summary>
    Private Sub ChargeAgent(ByVal sender As Object, ByVal e As System.EventArgs) Handles Agent.DropDown, CmbPj.DropDown
        ' CommandePays is read for its first column only.
        Dim Requete As OleDbCommand = BddTimbres.CreateCommand()
        Requete.CommandText = CommandePays
        Dim Reader As OleDbDataReader = Requete.ExecuteReader()
        Do While Reader.Read()
            ' A value is added only when it is not DBNull and not already in the list, so opening
            ' either dropdown again adds no duplicates.
            If Not IsDBNull(Reader.GetValue(0)) And Agent.Items.IndexOf(Reader.GetValue(0)) = -1 Then Agent.Items.Add(Reader.GetValue(0))
            If Not IsDBNull(Reader.GetValue(0)) And CmbPj.Items.IndexOf(Reader.GetValue(0)) = -1 Then CmbPj.Items.Add(Reader.GetValue(0))
        Loop
        Reader.Close()
    End Sub

    ''' <summary>
    ''' Nothing happens while zd is 0. Otherwise the cursor shows a wait state until the redraw
    ''' below finishes.
    ''' </summary>
    Private Sub CheckWeb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If zd <> 0 Then
            Cursor = Cursors.WaitCursor
            DeplacerWeb = False
            ' cbPhiligrane is always set to the opposite of cbGrille.
            If cbGrille.CheckState = CheckState.Checked Then
                cbPhiligrane.CheckState = CheckState.Unchecked
            Else
                cbPhiligrane.CheckState = CheckState.Checked
            End If
            ' TabControl_Albums index 0, 1 or 2 picks the view to redraw. Any other index redraws nothing.
            If TabControl_Albums.SelectedIndex = 0 Then AfficheHTML()
            If TabControl_Albums.SelectedIndex = 1 Then AfficheHTMLdePhotos()
            If TabControl_Albums.SelectedIndex = 2 Then ScannerVignettesPhotos()

            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' For the folder chosen in CmbPj, files without a matching database row are moved to a
    ''' subfolder, and then files that the database counts more than once are listed.
    ''' </summary>
    Private Sub ClickVoirPJ(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_VoirPJ.Click
        Dim Choix As Object
        Dim DossierPJ As Object
        Dim Repertoire As System.IO.DirectoryInfo
        Dim NbPJ
        Dim Requete As OleDbCommand
        Dim Reader As OleDbDataReader

        If CmbPj.SelectedItem <> Language.Item(0) Then
            Choix = CmbPj.SelectedItem
            ' DossierPJ is the target subfolder, named Language.Item(101) followed by the choice.
            ' It is created if missing, before any file is moved into it.
            DossierPJ = Language.Item(101) & Choix
            If Not System.IO.Directory.Exists(Dossier_Appli & (Language.Item(102)) & DossierPJ) Then
                System.IO.Directory.CreateDirectory(Dossier_Appli & (Language.Item(102)) & DossierPJ)
            End If
            Repertoire = New DirectoryInfo(Dossier_Appli & (Language.Item(102)) & Choix)
            NbPJ = 0
            If System.IO.Directory.Exists(Dossier_Appli & (Language.Item(102)) & Choix) Then
                NbPJ = Repertoire.GetFiles().Length
            End If

            ' An empty or missing folder shows a message and leaves before any query or move.
            If NbPJ = 0 Then
                MsgBox(Language.Item(103))
                Exit Sub
            Else
                MsgBox(NbPJ & Language.Item(104))
            End If

            For Each OneFile As String In My.Computer.FileSystem.GetFiles(Dossier_Appli & (Language.Item(102)) & Choix)
                ' DoEvents keeps the form responsive while each file is looked up and possibly
                ' moved.
                My.Application.DoEvents()
                ' FichierBrut is trimmed for the database lookup, while NomRel keeps the on-disk
                ' name used for the move. Everything after the last separator is kept, that is the
                ' whole file name.
                Dim FichierBrut As String = OneFile
                Dim Position As String = InStrRev(FichierBrut, Language.Item(105))
                ' Right keeps the characters after the last separator, e.g. a path of 20
                ' characters whose last separator is at position 12 keeps the last 8.
                FichierBrut = Microsoft.VisualBasic.Right(FichierBrut, FichierBrut.ToString.Length - Position)
                Dim NomRel As String = FichierBrut
                FichierBrut = FichierBrut.ToString.Replace(Language.Item(106), Language.Item(0)).Replace(Language.Item(107), Language.Item(0))
                Requete = BddTimbres.CreateCommand()
                ' The lookup is by month when the choice is in Mois and by agent when it is in
                ' Agent; when it is in both, the agent query wins.
                If Mois.Items.IndexOf(Choix) <> -1 Then
                    Requete.CommandText = Language.Item(108) & GetStringSQL(Choix) & Language.Item(109) & GetStringSQL(FichierBrut) & Language.Item(4)
                End If
                If Agent.Items.IndexOf(Choix) <> -1 Then
                    Requete.CommandText = Language.Item(110) & GetStringSQL(Choix) & Language.Item(111) & GetStringSQL(FichierBrut) & Language.Item(4)
                End If
                Reader = Requete.ExecuteReader
                ' Only a file with no matching row is moved; it keeps its on-disk name NomRel.
                If Reader.HasRows = False Then
                    File.Move(OneFile, Dossier_Appli & (Language.Item(102)) & DossierPJ & Language.Item(105) & NomRel)
                End If
                Reader.Close()
                Application.DoEvents()
            Next OneFile

            Requete = BddTimbres.CreateCommand()
            ' After the moves, a second pass reads the file names that the database holds for this
            ' choice.
            Requete.CommandText = Language.Item(112) & GetStringSQL(Choix) & Language.Item(113)
            Reader = Requete.ExecuteReader
            Dim Message As Object = Language.Item(0)
            Do While Reader.Read()
                Dim FichierLoc As Object = Reader.GetString(0)
                Dim Requete_loc As OleDbCommand
                Requete_loc = BddTimbres.CreateCommand()
                ' The count is taken on the agent when the choice is an agent, as the lookup above.
                Requete_loc.CommandText = If(Agent.Items.IndexOf(Choix) <> -1, Language.Item(16) & GetStringSQL(Choix) & Language.Item(111), Language.Item(9) & GetStringSQL(Choix) & Language.Item(109)) & GetStringSQL(FichierLoc) & Language.Item(4)

                ' A name whose count is above 1 is appended to Message after Language.Item(114);
                ' the list is shown once the loop ends.
                If Requete_loc.ExecuteScalar > 1 Then
                    Message = Message & Language.Item(114) & FichierLoc
                End If
            Loop
            MsgBox(Language.Item(115) & Message)
            Reader.Close()
        End If

    End Sub

    Private Sub ClickCpyDossier(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopieFTP.MouseEnter
        ' The current help text is kept in Texte_Temp3 before the hover message replaces it.
        Texte_Temp3 = TextBox_InfoPartage.Text
        TextBox_InfoPartage.Text = Language.Item(66)
    End Sub

    Private Sub ClickDesign(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPathFTP.Leave

        Dim zd As String
        Dim zd_temp As Object
        Dim Positio_temp As Object
        Dim Paire As Object
        Dim Impaire As Object
        Dim i As Object
        ' The handler acts only when the text differs from 꿍꿔, the last accepted value, so leaving
        ' the field unchanged does nothing.
        If 꿍꿔 <> lblPathFTP.Text Then
            zd = lblPathFTP.Text
            If zd <> Language.Item(0) Then
                Paire = Language.Item(116)
                Impaire = Language.Item(117)
                ' Each position i swaps the character of Language.Item(116) at i for the one at
                ' the same position in Language.Item(117), over 53 positions.
                For i = 1 To 53
                    zd_temp = Mid(Paire, i, 1)
                    Positio_temp = Mid(Impaire, i, 1)
                    zd = zd.Replace(zd_temp, Positio_temp)
                Next i

                zd = Trim(zd)
                lblPathFTP.Text = zd
                ' And binds tighter than Or. The text is rejected when it has no
                ' Language.Item(68), or none in its last 5 characters, or starts with
                ' Language.Item(118), or has fewer than 2 characters after its last
                ' Language.Item(68) while a Language.Item(118) comes before it.
                If InStr(lblPathFTP.Text, Language.Item(118)) < InStrRev(lblPathFTP.Text, Language.Item(68)) And (lblPathFTP.Text.Length - InStrRev(lblPathFTP.Text, Language.Item(68))) < 2 Or InStr(lblPathFTP.Text, Language.Item(68)) = 0 Or InStr(Microsoft.VisualBasic.Right(lblPathFTP.Text, 5), Language.Item(68)) = 0 Or Microsoft.VisualBasic.Left(lblPathFTP.Text, 1) = Language.Item(118) Then
                    TextBox_InfoPartage.Text = Language.Item(119)
                    lblPathFTP.Text = Language.Item(0)
                    lblPathFTP.Focus()
                    Exit Sub
                End If
                ' The old registry value is read before it is overwritten so txtFTPCreerDossier can swap the
                ' old name for the new one.
                Dim ValeurPrecedente = My.Computer.Registry.GetValue(Cle_Application, Language.Item(120), Nothing)
                ' A missing registry value becomes Language.Item(0), so the test further down
                ' treats it as having no previous value.
                If ValeurPrecedente = Nothing Then ValeurPrecedente = Language.Item(0)
                My.Computer.Registry.SetValue(Cle_Application, Language.Item(120), lblPathFTP.Text)
                lblPathFTP.Text = zd
                꿍꿔 = lblPathFTP.Text
                꿍끁 = My.Computer.Registry.GetValue(Cle_Application, Language.Item(121), Nothing)
                ' The replacements below act on whatever txtFTPCreerDossier holds after this call.
                ChargementConfig_txtFTPCreerDossier()

                zd = lblPathFTP.Text
                ' With both an existing text and a previous value, the old path is swapped for the
                ' new one inside the text. Otherwise the text is rebuilt from the path plus
                ' Language.Item(124).
                If txtFTPCreerDossier.Text <> Language.Item(0) And ValeurPrecedente <> Language.Item(0) Then
                    txtFTPCreerDossier.Text = txtFTPCreerDossier.Text.Replace(ValeurPrecedente, 꿍꿔)
                    txtFTPCreerDossier.Text = txtFTPCreerDossier.Text.Replace(Language.Item(122) + 꿍끁, Language.Item(123))
                Else
                    txtFTPCreerDossier.Text = lblPathFTP.Text
                    txtFTPCreerDossier.Text += Language.Item(124)
                End If

                ' After a successful change the field is disabled, so it cannot be edited again
                ' here.
                lblPathFTP.Enabled = False
            End If
        End If
    End Sub

    Private Sub ClickPJ(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_VoirPJ.MouseEnter, CmbPj.MouseEnter
        ' The help text is kept in Texte_Temp7, and the sender's tooltip, with Language.Item(126)
        ' removed, is shown instead.
        Texte_Temp7 = TextBox_InfoPartage.Text
        TextBox_InfoPartage.Text = ToolTip_Aide.GetToolTip(sender).Replace(Language.Item(126), Language.Item(0))
        ' sender is an Object, so .name is resolved late; only the controls whose names match
        ' Language.Item(82) or Language.Item(85) also set PJ잠금TBTX.
        If sender.name = Language.Item(82) Or sender.name = Language.Item(85) Then
            PJ잠금TBTX.Text = Language.Item(127)
        End If
    End Sub
End Class
