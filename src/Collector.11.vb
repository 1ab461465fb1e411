Imports System.IO

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleans up and rewrites the per-sheet collection file, and settles the licence state at
    ''' start-up. Chargement_Restant deletes leftover ".dblmngr.ldb" files, then loads
    ''' "_Coll_&lt;index&gt;.dat" into a two-row array. It blanks names that are not listed in
    ''' either library list and writes the file again. Récupération_Date_Limite_Configuration checks
    ''' the stored key against four accepted prefixes, or prompts for a new key, and then stores the
    ''' limit date encrypted in the registry. Both methods share the registry key path
    ''' Cle_Application, and Chargement_Restant reuses the F_txt reader field so its error handler
    ''' can close it.
    ''' </summary>
    Dim F_txt As StreamReader

    Dim Licence_StartUp As Object
    Dim C_Versions_Lues As Object
    Dim C_Date_Accès_Module As Object
    Dim C_Enregistrement_Config As Object
    Dim C_Dernier_Numéro_de_Série_Saisi As Object
    Dim C_Numéro_de_Série As Object
    ''' <summary>
    ''' C_Enregistrement and C_Registre_Licence hold the same registry key path, so licence data and
    ''' dates are written under one key.
    ''' </summary>
    Private ReadOnly C_Enregistrement As Object = Cle_Application
    Private ReadOnly C_Registre_Licence As Object = Cle_Application
    ''' <summary>
    ''' The four accepted values that the first 16 characters of a key are compared against.
    ''' </summary>
    Private ReadOnly C_Créateur_NumSérie As Object
    Private ReadOnly C_Licence As Object
    Private ReadOnly C_Clef As Object
    Private ReadOnly C_Clef_Enregistrement As Object
    ''' <summary>
    ''' Set to 10 only when a newly entered key is accepted.
    ''' </summary>
    Dim Compteur_Erreur_Création_Config As Double


    Private Sub Chargement_Restant()

        Try
            ' Scans every file in the application folder and deletes any whose path contains
            ' ".dblmngr.ldb".
            Dim Liste As Object = Directory.GetFiles(Dossier_Appli & Chr(92), "*.*")
            For Each Fichier As Object In Liste
                If InStr(Fichier, ".dblmngr.ldb") Then
                    File.Delete(Fichier)
                End If
            Next

            ' The file name follows the selected sheet, so index 2 gives Dossier_Appli &
            ' "_Coll_2.dat".
            Dim NF1 As String = Dossier_Appli & "_Coll_" & CStr(Cocher_Feuille.SelectedIndex) & ".dat"

            ' Row 0 holds names and row 1 holds values; the array grows one column per line read,
            ' so it ends with x + 1 columns and the last one unused.
            Dim Lib_Trav(1, 0) As Object
            F_txt = File.OpenText(NF1)

            Dim x As Integer = 0
            Dim Ligne_Lue As Object

            Ligne_Lue = F_txt.ReadLine
            ' Reading stops at the first line equal to Nouvelle_Chaine. A line without a tab makes
            ' Chaine(1) fail, and the outer Catch then abandons the whole method.
            While Ligne_Lue <> Nouvelle_Chaine

                Dim Chaine() As Object = Split(Ligne_Lue, vbTab)
                Lib_Trav(0, x) = Chaine(0)
                ' Incrémentation
                If Val(Chaine(1)) > 99 Then Chaine(1) = CStr(Val(Chaine(1)) - 100)
                ' Values above 99 lose 100, so "105" is stored as "5" and "42" stays "42".
                Lib_Trav(1, x) = Chaine(1)
                x = x + 1
                ' Redimentionnement
                ReDim Preserve Lib_Trav(1, x)
                Ligne_Lue = F_txt.ReadLine
            End While

            F_txt.Close()

            ' Vérification des chemins d'accès aux fichiers (Dossiers enlevés)
            ListTemp.Items.Clear()

            ' RAZ de la Liste 
            Dim k As Object

            ' ListTemp ends up holding every library entry, from both lists, in upper case.
            If ListLibrairie.Items.Count <> 0 Then
                For k = 0 To ListLibrairie.Items.Count - 1
                    ListTemp.Items.Add(ListLibrairie.Items(k).ToString.ToUpper)
                Next
            End If

            If ListComplémentaire.Items.Count <> 0 Then
                For k = 0 To ListComplémentaire.Items.Count - 1
                    ListTemp.Items.Add(ListComplémentaire.Items(k).ToString.ToUpper)
                Next
            End If

            If ListTemp.Items.Count <> 0 Then
                For k = 0 To x - 1
                    ' IndexOf is case sensitive against the upper-cased entries, so a name is kept
                    ' only if it is stored in upper case and appears in either list. Otherwise its
                    ' name is blanked.
                    If ListTemp.Items.IndexOf(Lib_Trav(0, k)) = -1 Then Lib_Trav(0, k) = ""
                Next k
            End If


            ' Suppression du fichier _Coll_xx.dat
            If File.Exists(NF1) Then File.Delete(NF1)
            Dim F1_stream As StreamWriter
            ' The file was just deleted, so opening it in append mode starts from an empty UTF-8
            ' file.
            F1_stream = New StreamWriter(NF1, True, System.Text.Encoding.UTF8)

            ' Création du fichier _coll.dat (Ajout du Tabulator si infos)
            Try
                If ListTemp.Items.Count = 0 Then
                    ' With no library entries at all, the file holds only the Nouvelle_Chaine
                    ' line, which the read loop treats as the end.
                    F1_stream.WriteLine(Nouvelle_Chaine)
                Else
                    'Ajout dans _Coll_xx
                    For k = 0 To x - 1
                        ' Rows are written back as name, tab, value, with the values already
                        ' reduced below 100.
                        If Lib_Trav(0, k) <> Nouvelle_Chaine Then F1_stream.WriteLine(Lib_Trav(0, k) + Chr(9) + Lib_Trav(1, k))
                    Next
                End If
                F1_stream.Close()
            Catch ex As Exception

                F1_stream.Close()
            End Try
        Catch ex As Exception
            ' Any failure, including a missing .dat file, is swallowed here after the reader is
            ' closed.
            If Not IsNothing(F_txt) Then F_txt.Close()
        End Try
    End Sub

#Region "License"

    Private Sub Récupération_Date_Limite_Configuration(ByVal Avec_Query_License As Boolean)

        Dim Date_du_Jour As DateTime = DateTime.Now ' Récupération de la Date du jour
        ' The first three characters of Dossier_Appli form the prefix of the "_StartUp" file name
        ' checked below.
        Dim Nom_Appli As String = Strings.Left(Dossier_Appli, 3)

        C_Enregistrement_Config = My.Computer.Registry.GetValue(C_Enregistrement, "Dernier Numéro de Série Saisi", Nothing)
        C_Dernier_Numéro_de_Série_Saisi = C_Enregistrement_Config
        C_Numéro_de_Série = My.Computer.Registry.GetValue(C_Enregistrement, "Numéro de Série", Nothing)

        ' The placeholder is 20 characters long, so Substring(0, 16) below cannot fail when no key
        ' is stored.
        If C_Enregistrement_Config = Nothing Then C_Enregistrement_Config = "CONFIG-INITIALE-0000"

        ' Licence de Démarrage
        If Not File.Exists(Nom_Appli & "_StartUp") Then
            ' The stored key passes if its first 16 characters equal any of the four accepted
            ' values. Otherwise the user may be asked for a new key.
            If C_Enregistrement_Config.Substring(0, 16) <> C_Créateur_NumSérie _
            And C_Enregistrement_Config.Substring(0, 16) <> C_Licence _
            And C_Enregistrement_Config.Substring(0, 16) <> C_Clef _
            And C_Enregistrement_Config.Substring(0, 16) <> C_Clef_Enregistrement Then

                If Avec_Query_License = True Then
                    Dim Nouvelle_Licence As String = InputBox("Votre Licence PHILA est incorrecte ou celle-ci n'est pas trouvée." _
                    , LBL_Titre, _
                    Nouvelle_Chaine)
                    ' Si Annulation aucun Mot de passe n'est retourné
                    If Nouvelle_Licence.ToString = Nouvelle_Chaine Then Exit Sub

                    Dim Nouvelle_Clef As String = Nouvelle_Licence.ToString
                    Nouvelle_Clef = Trim(Nouvelle_Clef)
                    Dim Tableau_Parties() As String = Split(Nouvelle_Clef, Séparateur)
                    ' Malformed input is replaced by Clef_par_défaut rather than rejected: fewer
                    ' than three Séparateur parts, any lower-case letter, an input equal to
                    ' Nouvelle_Chaine, or fewer than 23 characters. The length rule keeps
                    ' Substring(0, 16) in range.
                    If Tableau_Parties.Length < 3 Then Nouvelle_Clef = Clef_par_défaut
                    If (Nouvelle_Clef.ToUpper = Nouvelle_Clef) = False Then Nouvelle_Clef = Clef_par_défaut
                    If Nouvelle_Clef = Nouvelle_Chaine Then Nouvelle_Clef = Clef_par_défaut
                    If Nouvelle_Clef.Length < 23 Then Nouvelle_Clef = Clef_par_défaut

                    Dim Contrôle_Clef_Valeur_Client As String = Nouvelle_Clef.Substring(0, 16)

                    If Contrôle_Clef_Valeur_Client <> C_Créateur_NumSérie _
                    And Contrôle_Clef_Valeur_Client <> C_Licence _
                    And Contrôle_Clef_Valeur_Client <> C_Clef _
                    And Contrôle_Clef_Valeur_Client <> C_Clef_Enregistrement Then
                        MsgBox(Msg_Erreur_Mot_Passe, MsgBoxStyle.Information, LBL_Titre)
                        Licence_StartUp = False
                    End If


                    ' On a match the full version is shown and the key is saved as "Dernier Numéro
                    ' de Série Saisi", so later start-ups take the else branch at 182.
                    If Contrôle_Clef_Valeur_Client = C_Créateur_NumSérie _
                           Or Contrôle_Clef_Valeur_Client = C_Licence _
                           Or Contrôle_Clef_Valeur_Client = C_Clef _
                           Or Contrôle_Clef_Valeur_Client = C_Clef_Enregistrement Then

                        Label_Mode_Utilisation.ForeColor = Drawing.Color.DarkGreen
                        Label_Mode_Utilisation.Text = MU_Version_Complète
                        Licence_StartUp = True
                        Compteur_Erreur_Création_Config = 10
                        TextBox_Evaluation.Font = New Font(LFR, 11, Drawing.FontStyle.Regular)
                        TextBox_Evaluation.ForeColor = Color.FromArgb(80, 80, 80)
                        TextBox_Evaluation.Text = C_Numéro_de_Série

                        If C_Versions_Lues <> Nouvelle_Chaine Then
                            TextBox_Evaluation.Text &= vbCrLf
                            ' When C_Versions_Lues is not Nouvelle_Chaine, an extra line break is
                            ' added and WorkSheet is disabled.
                            WorkSheet.Enabled = False
                        End If
                        My.Computer.Registry.SetValue(C_Enregistrement, "Dernier Numéro de Série Saisi", Nouvelle_Clef)
                        C_Enregistrement_Config = My.Computer.Registry.GetValue(C_Enregistrement, "Dernier Numéro de Série Saisi", Nothing)
                    End If
                End If

                ' This runs only when the stored key was not accepted, whether or not a prompt was
                ' shown.
                If C_Date_Accès_Module = Nouvelle_Chaine Then
                    My.Computer.Registry.SetValue(C_Enregistrement, "Dernière Date Accès Module", Date_du_Jour.ToString)
                    My.Computer.Registry.SetValue(C_Enregistrement, "Dernier Accès Module", Dernier_Accès_Module)

                End If
            Else
                Label_Mode_Utilisation.ForeColor = Drawing.Color.DarkGreen
                Label_Mode_Utilisation.Text = MU_Version_Complète
                Licence_StartUp = True
            End If
        Else
            Label_Mode_Utilisation.ForeColor = Drawing.Color.DarkGreen
            Label_Mode_Utilisation.Text = MU_Version_Complète
            Licence_StartUp = True
            ' The presence of the "_StartUp" file grants the full version without any key check.
            C_Enregistrement_Config = "CONFIG-STARTUP-00000"
        End If


        Date_Limite_Licence = RC4Decrypt(My.Computer.Registry.GetValue(C_Registre_Licence, "M46CmCr@ckDt", Nothing), Mot_Passe_Cr_Dates)

        ' Licence_StartUp is still unset if no branch assigned it, and then this block is skipped.
        If Licence_StartUp Then

            Dim DateLicence As String = RC4Decrypt(My.Computer.Registry.GetValue(C_Registre_Licence, "M46CmCr@ckDt", Nothing), Mot_Passe_Cr_Dates)

            If IsDate(DateLicence) = False And IsDate(Date_Limite_Licence) = False Then
                ' When neither decrypted value is a valid date, C_D_B_L is written, encrypted, as
                ' the limit date.
                My.Computer.Registry.SetValue(C_Registre_Licence, "M46CmCr@ckDt", RC4Encrypt(C_D_B_L, Mot_Passe_Cr_Dates))
            Else
                If IsDate(Date_Limite_Licence) = False Then
                    Date_Limite_Licence = DateLicence
                End If
            End If
        End If
        ' A valid limit date is encrypted again with Mot_Passe_Cr_Dates and written back under the
        ' same value name.
        If IsDate(Date_Limite_Licence) Then
            My.Computer.Registry.SetValue(C_Registre_Licence, "M46CmCr@ckDt", RC4Encrypt(Date_Limite_Licence, Mot_Passe_Cr_Dates))
        End If
    End Sub
#End Region

End Class
