Imports System.IO
Imports System.Data.OleDb
Imports System.Threading
Imports System.Globalization
Imports DAO

Partial Public Class Collector
    Inherits Form

    Dim Version_DLL As String
    Dim Val_Imprimeur As String
    Dim Num_Licence, NumLicence As String
    Dim Test, MyString, Base_Catalogue As String
    Dim DernierChoix, Verif_Compte As Boolean
    Dim find_option As Integer
    Dim Date_Connect, Date_FTP, Largeur_Site, Hauteur_Site As Object
    Dim Années_Timbres, Format_Moyen, Années_Feuilles, Séries, Valeurs_Séries, Langue_Timbres As Object
    Dim Affiche_SérieNe, Blocage, Valeur_Faciale, Afficher_Loupe, Période, Afficher_Couleurs As Object
    Dim Cases_Années_Moyen, Valeurs_Moyen, Afficher_Colonne, Afficher_Date, Valeurs_Autres As Object
    Dim Taille_Moyen, Afficher_Série, Affiche_Loupe, Val_Onglet, Value_Onglet As Object
    Dim Taille_POPy, Taille_POP, Taille_Coin, Taille_Coin_Lig As Double

    ''' <summary>
    ''' Several branches call End after Close. End stops the process at once, so nothing after it in
    ''' this method runs.
    ''' </summary>
    Sub Catalogue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' StartupPath has no trailing backslash, so every path added to Dossier_Appli must begin
        ' with one.
        Dossier_Appli = Application.StartupPath
        LabelDLL.Text = Trad.StockCar(1) & Version_DLL

        Me.Cursor = Cursors.WaitCursor

        'Initialisations
        Dim DriveSystem As String = Strings.Left(Dossier_Appli, 3)
        ' Both timers are stopped first; nothing in this method starts them again.
        Timer_MAJFTP.Stop()
        Timer_MAJGamme.Stop()

        'Controle de la présence du Dossier Ressources & Licence
        If File.Exists(Dossier_Appli & Trad.StockCar(460)) = False And File.Exists(Dossier_Appli & Trad.StockCar(461)) = False Then
            ' The form is made topmost and activated so the message box is not hidden behind other
            ' windows.
            TopMost = True
            Activate()
            MsgBox(Trad.StockCar(78), MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, Trad.StockCar(3))
            Close()
            End
        End If

        Dim i As Integer
        Dim Tabl_Licence(24) As String
        DernierChoix = True
        Récup = True

        'Lecture du fichier de licence      
        Try

            'Récupération de la date de la dernière connexion internet
            Date_Connect = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(462), Nothing)

            'Récupération de la date limite de la licence
            Date_Limite_Licence_Renouvellement = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(463), Nothing)

            'Ecriture du dernier répertoire de données dans la base de registre
            My.Computer.Registry.SetValue(Cle_Application, "Last_Folder", Dossier_Appli)

            'Lecture des paramètres
            Récupération_Date_Limite_Configuration(False)

            'récupération de la date de la dernière connexion internet (II)
            Date_Connect = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(462), Nothing)

            TextBox_Evaluation.Text = Trad.StockCar(43)

            Dim IntervalJours As Integer

            'Controle de la date de la licence

            If IsDate(Date_Limite_Licence) = True Or Date_Limite_Licence = Trad.StockCar(34) Then

                ' The StockCar(34) value counts as zero days left, so both the warning block and
                ' the expired block below run.
                IntervalJours = 0
                If Date_Limite_Licence = Trad.StockCar(34) Then
                    IntervalJours = 0
                Else
                    IntervalJours = DateDiff(DateInterval.Day, Today, CDate(Date_Limite_Licence))
                End If
                ' This test also catches expired dates, so for them the expired block below
                ' overwrites TextBox_Evaluation.Text. For example, a limit 5 days ahead gives 5 and
                ' only the warning; yesterday gives -1 and both blocks.
                If IntervalJours <= 10 Then
                    Label_Mode_Utilisation.ForeColor = Color.Orange
                    Onglets.Visible = True
                    Onglets.SelectedIndex = 0
                    TextBox_Evaluation.Font = New Font(Trad.StockCar(451), 9, FontStyle.Regular)
                    TextBox_Evaluation.Text = Trad.StockCar(41) & Date_Limite_Licence
                End If

                'Si la date limite est dépassée
                If IntervalJours <= 0 Then
                    Verif_Compte = False
                    TextBox_Evaluation.Text = Trad.StockCar(55)
                    Label_Mode_Utilisation.ForeColor = Color.OrangeRed
                    Label_Mode_Utilisation.Text = Trad.StockCar(82)
                    If Date_Limite_Licence = Trad.StockCar(34) Then Label_Mode_Utilisation.Text = Trad.StockCar(30)
                    Onglets.Visible = True
                    Onglets.SelectedIndex = 0

                    'Mise à jour des clés de Registry
                    My.Computer.Registry.SetValue(Cle_Application, "CommandMoins", Trad.StockCar(43))
                    My.Computer.Registry.SetValue(Cle_Application, "CommandPlus", Trad.StockCar(43))
                    My.Computer.Registry.SetValue(Cle_Application, "CommandZero", Trad.StockCar(43))

                    Imprimeur_Compte.Text = Trad.StockCar(43)
                    Val_Imprimeur = Trad.StockCar(43)
                    Onglets.Visible = True
                    Onglets.SelectedIndex = 0
                    CompteurEvaluationDemarrage = -1
                End If
            End If

            'Compte à rebours depuis la dernière connexion
            '=================================================================
            If Verif_Compte = False Then
                ' This counts down from 10 days after the last connection. A connection 3 days ago
                ' gives 7; 12 days ago gives -2, which blocks the program.
                CompteurEvaluationDemarrage = 10 - DateDiff(DateInterval.Day, Date_Connect, Now)

                ' A count of 0 or 1 shows only the last-day text. A negative count blocks.
                If CompteurEvaluationDemarrage <= 1 Then

                    'Controle de la validité de la licence
                    If CompteurEvaluationDemarrage < 0 Then
                        BackColor = Color.White
                        Cursor = Cursors.Default
                        TextBox_Evaluation.Font = New Font(Trad.StockCar(451), 10, FontStyle.Regular)
                        Label_Mode_Utilisation.ForeColor = Color.OrangeRed
                        If IsDate(Date_Limite_Licence) = True Then
                            Label_Mode_Utilisation.Text = Trad.StockCar(82)
                            TextBox_Evaluation.Text = Trad.StockCar(70)
                        Else
                            Label_Mode_Utilisation.Text = Trad.StockCar(30)
                            TextBox_Evaluation.Text = Trad.StockCar(18)
                        End If
                        Onglets.Visible = True
                        Onglets.SelectedIndex = 0
                        ' This overwrites the StockCar(463) key, which was read earlier as
                        ' Date_Limite_Licence_Renouvellement. Exit Sub then leaves the form without settings,
                        ' licence lists or database.
                        My.Computer.Registry.SetValue(Cle_Application, Trad.StockCar(463), Trad.StockCar(464))
                        Exit Sub
                    Else
                        TextBox_Evaluation.Text = Trad.StockCar(74)
                    End If
                Else
                    Label_Mode_Utilisation.Text = Trad.StockCar(23)
                    TextBox_Evaluation.Text = Trad.StockCar(20) & CompteurEvaluationDemarrage & Trad.StockCar(21)
                End If
            End If

            ' The expired branch above sets CommandPlus to StockCar(43), so after expiry the first
            ' test below fails and the second one can apply.
            Date_FTP = My.Computer.Registry.GetValue(Cle_Application, "CommandPlus", Nothing)
            If Date_FTP <> Trad.StockCar(43) And Val_Imprimeur <> Trad.StockCar(43) Then
                If TextBox_Evaluation.Text = Trad.StockCar(43) Then
                    TextBox_Evaluation.Text = Val_Imprimeur
                Else
                    TextBox_Evaluation.Text &= Trad.StockCar(44) & Val_Imprimeur
                End If
                TextBox_Evaluation.Text &= Trad.StockCar(45)
                Imprimeur_Compte.Enabled = False
            End If

            Imprimeur_Compte.Text = Val_Imprimeur

            If Date_FTP = Trad.StockCar(43) And Val_Imprimeur <> Trad.StockCar(43) Then
                If TextBox_Evaluation.Text = Trad.StockCar(43) Then
                    TextBox_Evaluation.Text = Val_Imprimeur
                Else
                    TextBox_Evaluation.Text &= Trad.StockCar(44) & Val_Imprimeur
                End If
            End If

            ' DriveSystem is the first three characters of the startup path, such as "E:\".
            Dim Objet As Object = CreateObject(Trad.StockCar(38), Trad.StockCar(43))
            If Objet.GetDrive(DriveSystem).IsReady = True Then CléUSB = True

            Activate()

            Base_Catalogue = Trad.StockCar(465) & Dossier_Appli & "\DATA\BELTEBEX.Data2011"

            ' These handlers are called directly with Nothing for sender and e.
            Check_Zoom_Click(Nothing, Nothing)
            Verifications()

            If PingBeltebex = False Or PingFTP = False Then
                WebCDCollector.Navigate(New Uri(Trad.StockCar(0)))

                CheckBox_Hors_Connexion.Checked = True

                Lab_GoogleFTP.ForeColor = Color.OrangeRed
                Lab_GoogleFTP.Text = Trad.StockCar(466)
            End If


            ' This Try swallows every error. A failed read or conversion stops the settings that
            ' follow it, leaves them at their designer values, and goes straight on to the licence
            ' file.
            Try
                'Récupération & initialisations des clés Registry
                Largeur_Site = My.Computer.Registry.GetValue(Cle_Application, "Width_Cadre", Nothing)
                Hauteur_Site = My.Computer.Registry.GetValue(Cle_Application, "Height_Cadre", Nothing)
                ' Only these ten widths map to a zoom entry. Any other value, an absent key
                ' included, resets the size to 180 by 260 and writes that back.
                Select Case Largeur_Site
                    Case 150
                        ComboBox_Cadre.SelectedIndex = 0
                    Case 155
                        ComboBox_Cadre.SelectedIndex = 1
                    Case 160
                        ComboBox_Cadre.SelectedIndex = 2
                    Case 170
                        ComboBox_Cadre.SelectedIndex = 3
                    Case 180
                        ComboBox_Cadre.SelectedIndex = 4
                    Case 182
                        ComboBox_Cadre.SelectedIndex = 5
                    Case 190
                        ComboBox_Cadre.SelectedIndex = 6
                    Case 194
                        ComboBox_Cadre.SelectedIndex = 7
                    Case 200
                        ComboBox_Cadre.SelectedIndex = 8
                    Case 205
                        ComboBox_Cadre.SelectedIndex = 9
                    Case Else
                        Largeur_Site = 180
                        ComboBox_Cadre.Text = Trad.StockCar(123)
                        LCadre = 180
                        HCadre = 260
                        My.Computer.Registry.SetValue(Cle_Application, "Width_Cadre", 180)
                        My.Computer.Registry.SetValue(Cle_Application, "Height_Cadre", 260)
                End Select

                ' The album font that Collector.47 keeps under "Police" when it is chosen.
                FontSelection = My.Computer.Registry.GetValue(Cle_Application, "Police", Nothing)
                If FontSelection IsNot Nothing Then ComboBox_Polices.SelectedItem = FontSelection

                ' The user's name that Collector.53 keeps under "Pseudo" when it changes.
                Dim Pseudo As Object = My.Computer.Registry.GetValue(Cle_Application, "Pseudo", Nothing)
                If Pseudo IsNot Nothing Then Label_Compte.Text = Pseudo : TextBox_Pseudo.Text = Pseudo

                Années_Timbres = My.Computer.Registry.GetValue(Cle_Application, "Defaut_Ann", Nothing)
                Format_Moyen = My.Computer.Registry.GetValue(Cle_Application, "Defaut_MedFormat", Nothing)
                Années_Feuilles = My.Computer.Registry.GetValue(Cle_Application, "Defaut_Series_Ann", Nothing)
                Séries = My.Computer.Registry.GetValue(Cle_Application, "Defaut_Series", Nothing)
                Valeurs_Séries = My.Computer.Registry.GetValue(Cle_Application, "Defaut_Series_Val", Nothing)
                Langue_Timbres = My.Computer.Registry.GetValue(Cle_Application, "Language_Timbres", Nothing)
                Affiche_SérieNe = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(468), Nothing)
                If Affiche_SérieNe = Nothing Then Affiche_SérieNe = Trad.StockCar(467)
                Blocage = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(469), Nothing)
                Valeur_Faciale = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(470), Nothing)
                Afficher_Loupe = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(471), Nothing)
                Période = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(472), Nothing)
                Afficher_Couleurs = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(473), Nothing)
                Cases_Années_Moyen = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(474), Nothing)
                Valeurs_Moyen = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(475), Nothing)
                Afficher_Colonne = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(476), Nothing)
                Afficher_Date = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(477), Nothing)
                Valeurs_Autres = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(478), Nothing)
                Taille_Moyen = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(479), Nothing)
                If Taille_Moyen = Nothing Then Taille_Moyen = Trad.StockCar(467)
                Afficher_Série = My.Computer.Registry.GetValue(Cle_Application, Trad.StockCar(480), Nothing)
                If Afficher_Série = Nothing Then Afficher_Série = Trad.StockCar(467)
                Affiche_Loupe = My.Computer.Registry.GetValue(Cle_Application, "Default_Loupe", Nothing)
                If Affiche_Loupe = 1 Then Bouton_Loupe.Image = My.Resources.btn_loupe

                ' StockCar(467) checks the box, and StockCar(42) or StockCar(43) clears it. Any
                ' other value leaves the designer state.
                If CStr(Blocage) = Trad.StockCar(467) Then
                    CheckBlocage.Checked = True
                    Bloquer.BackColor = Color.Lavender
                    CptLoupe = 1
                End If

                If CStr(Blocage) = Trad.StockCar(42) Or CStr(Blocage) = Trad.StockCar(43) Then
                    CheckBlocage.Checked = False
                    Bloquer.BackColor = Color.White
                End If

                If CStr(Afficher_Loupe) = Trad.StockCar(467) Then CheckBox_Loupe.Checked = True
                If CStr(Période) <> Trad.StockCar(43) Then Langue_Periode.Text = CStr(Période)
                If CStr(Afficher_Couleurs) = Trad.StockCar(467) Then Couleur_Moyen.Checked = True
                If CStr(Valeur_Faciale) = Trad.StockCar(467) Then
                    CheckBox_InfoBulles.Checked = True
                    ToolTip_Aide.Active = True
                End If
                If CStr(Valeur_Faciale) = Trad.StockCar(42) Then
                    CheckBox_InfoBulles.Checked = False
                    ToolTip_Aide.Active = False
                End If

                If CStr(Afficher_Colonne) = Trad.StockCar(467) Then Check_Date_Moy.Checked = True
                If CStr(Afficher_Date) = Trad.StockCar(467) Then Check_Date_Autre.Checked = True
                If CStr(Taille_Moyen) = Trad.StockCar(467) Then Check_Value_Moy.Checked = True
                If CStr(Taille_Moyen) = Trad.StockCar(42) Then Check_Value_Moy.Checked = False
                If CStr(Afficher_Série) = Trad.StockCar(467) Then CheckBox_Hors_Connexion.Checked = True Else CheckBox_Hors_Connexion.Checked = False
                If CStr(Affiche_SérieNe) = Trad.StockCar(42) Then Check_SeNePas.Checked = False

                ' Each character of Cases_Années_Moyen is one CheckState digit: positions 1 to 8
                ' go to Check1 to Check8, then Check_NO, Check_Pos_Neg, Check_Num_Moyen,
                ' Check_Perforation, Ch_Filigrane_MC and Check_Fluo_MC. A shorter string leaves
                ' the later boxes as they were. A character that is not a number throws, and the
                ' Catch below then skips every setting after it.
                If Cases_Années_Moyen <> Trad.StockCar(43) Then

                    Dim TailleStr As Integer = Cases_Années_Moyen.ToString.Length

                    If TailleStr > 0 Then Check1.CheckState = CType(Mid(Cases_Années_Moyen, 1, 1), CheckState)
                    If TailleStr > 1 Then Check2.CheckState = CType(Mid(Cases_Années_Moyen, 2, 1), CheckState)
                    If TailleStr > 2 Then Check3.CheckState = CType(Mid(Cases_Années_Moyen, 3, 1), CheckState)
                    If TailleStr > 3 Then Check4.CheckState = CType(Mid(Cases_Années_Moyen, 4, 1), CheckState)
                    If TailleStr > 4 Then Check5.CheckState = CType(Mid(Cases_Années_Moyen, 5, 1), CheckState)
                    If TailleStr > 5 Then Check6.CheckState = CType(Mid(Cases_Années_Moyen, 6, 1), CheckState)
                    If TailleStr > 6 Then Check7.CheckState = CType(Mid(Cases_Années_Moyen, 7, 1), CheckState)
                    If TailleStr > 7 Then Check8.CheckState = CType(Mid(Cases_Années_Moyen, 8, 1), CheckState)
                    If TailleStr > 8 Then Check_NO.CheckState = CType(Mid(Cases_Années_Moyen, 9, 1), CheckState)
                    ' This runs whatever the string length is. When Check_NO ends unchecked, index
                    ' 10 replaces the zoom index chosen from Width_Cadre above.
                    If Check_NO.Checked = False Then ComboBox_Cadre.SelectedIndex = 10
                    If TailleStr > 9 Then Check_Pos_Neg.CheckState = CType(Mid(Cases_Années_Moyen, 10, 1), CheckState)
                    If TailleStr > 10 Then Check_Num_Moyen.CheckState = CType(Mid(Cases_Années_Moyen, 11, 1), CheckState)
                    If TailleStr > 11 Then Check_Perforation.CheckState = CType(Mid(Cases_Années_Moyen, 12, 1), CheckState)
                    If TailleStr > 12 Then Ch_Filigrane_MC.CheckState = CType(Mid(Cases_Années_Moyen, 13, 1), CheckState)
                    If TailleStr > 13 Then Check_Fluo_MC.CheckState = CType(Mid(Cases_Années_Moyen, 14, 1), CheckState)

                    DernierChoix = True

                End If

                ' These are fixed positions: characters 1-2, 4-7, 9-10, 12-13, then everything
                ' after position 14. Characters 3, 8, 11 and 14 are skipped and never checked. For
                ' example "12;2010;05;03;Europa" gives "12", "2010", 5, 3 and "Europa". A string
                ' shorter than 14 characters makes Right throw.
                If Valeurs_Moyen <> Trad.StockCar(43) Then
                    Recup_Val_Moy_Annee.Text = Mid(Valeurs_Moyen, 1, 2)
                    Recup_Val_Moy.Text = Mid(Valeurs_Moyen, 4, 4)
                    Recup_Coin_Moy.Value = Val(Mid(Valeurs_Moyen, 9, 2))
                    Recup_Coin_Lig_Moy.Value = Val(Mid(Valeurs_Moyen, 12, 2))
                    Recup_Série_Moy.Text = Strings.Right(Valeurs_Moyen, Valeurs_Moyen.ToString.Length - 14)
                End If

                If Valeurs_Autres <> Trad.StockCar(43) Then
                    ' At least four parts are needed. Fewer makes Spl(3) throw, and the Catch
                    ' stops the remaining settings.
                    Dim Spl As Object = Split(Valeurs_Autres, Trad.StockCar(84))
                    Recup_Val_Moy_Year_Autre.Text = Spl(0)
                    Recup_Val_Moy_Aut.Text = Spl(1)
                    Recup_Coin_Aut.Text = Spl(2)
                    Recup_Val_Period_Aut.Text = Spl(3)
                End If

                ' These strings are divided after two characters are removed, so "250" gives 2.5.
                ' The conversion uses the thread culture in force before it is changed further
                ' down.
                Taille_POPy = Recup_Val_Moy_Year_Autre.Text.Replace(Trad.StockCar(85), Trad.StockCar(43)).Replace(Trad.StockCar(86), Trad.StockCar(43)) / 100
                Taille_POP = Recup_Val_Moy_Aut.Text.Replace(Trad.StockCar(85), Trad.StockCar(43)).Replace(Trad.StockCar(86), Trad.StockCar(43)) / 100
                Taille_Coin = Recup_Coin_Aut.Text.Replace(Trad.StockCar(85), Trad.StockCar(43)).Replace(Trad.StockCar(86), Trad.StockCar(43)) / 100
                Taille_Coin_Lig = Recup_Val_Period_Aut.Text.Replace(Trad.StockCar(85), Trad.StockCar(43)).Replace(Trad.StockCar(86), Trad.StockCar(43)) / 100

                Val_Onglet = My.Computer.Registry.GetValue(Cle_Application, "Default_Tab", Nothing)

                ' An absent key or the StockCar(40) value falls back to StockCar(118).
                If Val_Onglet = Nothing Or Val_Onglet = Trad.StockCar(40) Then
                    Val_Onglet = Trad.StockCar(118)
                    Recup_Onglet.Text = Val_Onglet
                Else
                    Recup_Onglet.Text = Val_Onglet
                End If

                Value_Onglet = My.Computer.Registry.GetValue(Cle_Application, "CommandOnglet", Nothing)

                ' CommandOnglet is used as an index into Check_Onglet.Items. An index beyond the
                ' list throws and is swallowed below.
                If Value_Onglet = Nothing Or Value_Onglet = Trad.StockCar(40) Then
                    Value_Onglet = 0
                    Check_Onglet.Text = Check_Onglet.Items(0)
                Else
                    Check_Onglet.Text = Check_Onglet.Items(Value_Onglet)
                End If

            Catch ex As Exception
            End Try

            Dim Trouvé As Boolean = False

            ' This loop makes at most two passes. A missing licence file jumps to label1 and ends
            ' the program. A first line that is filled in jumps to label2. An empty first line
            ' shows a message once, copies the StockCar(482) file over the licence file and reads
            ' it again. A second failure, or no copy to restore, leaves the loop and ends the
            ' program.
            While True

                If File.Exists(Dossier_Appli & Trad.StockCar(461)) = False Then GoTo label1

                'controle de la licence
                Fichier_Chemin_Utilisateur = File.OpenText(Dossier_Appli & Trad.StockCar(461))

                For i = 0 To 24
                    ' ReadLine returns Nothing past the end of the file, so a short file leaves
                    ' the later entries as Nothing. The reader stays open on the label2 path until
                    ' the lists are filled.
                    Tabl_Licence(i) = Fichier_Chemin_Utilisateur.ReadLine()
                Next i

                Num_Licence = Tabl_Licence(0)

                NumLicence = Tabl_Licence(11)

                If Not (Num_Licence = Trad.StockCar(43) Or Num_Licence = Nothing) Then GoTo label2

                TopMost = True

                Fichier_Chemin_Utilisateur.Close()

                ' Trouvé keeps the message to the first pass.
                If Trouvé = False Then MsgBox(Trad.StockCar(79), MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, Trad.StockCar(481))
                TopMost = False
                If File.Exists(Dossier_Appli & Trad.StockCar(482)) = True And Trouvé = False Then
                    File.Copy(Dossier_Appli & Trad.StockCar(482), Dossier_Appli & Trad.StockCar(461), True)
                    Trouvé = True
                Else
                    Exit While
                End If
            End While

            MsgBox(Trad.StockCar(112), MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, Trad.StockCar(483))
            Close()
            End
            GoTo label3
label2:
            'Récupération des infos licence
            i = 1
            Do
                CheckedList_Collections.Items(i - 1) = Tabl_Licence(i)
                If Num_Licence = CheckedList_Collections.Items(i - 1) Then
                    CheckedList_Collections.SetItemChecked(i - 1, True)
                    CheckedList_Collections.SetSelected(i - 1, True)
                    Index_Classeur_Courant = i - 1
                End If
                i = i + 1
            Loop Until i = 11
            TextBox_Bdd.Text = CheckedList_Collections.SelectedItem
            Fichier_Chemin_Utilisateur.Close()

            i = 0

            Do
                CheckedList_Utilisateurs.Items(i) = Tabl_Licence(i + 12)
                If NumLicence = CheckedList_Utilisateurs.Items(i) Then
                    CheckedList_Utilisateurs.SetItemChecked(i, True)
                    CheckedList_Utilisateurs.SetSelected(i, True)
                End If
                i = i + 1
            Loop Until i = 5

            If CheckedList_Utilisateurs.CheckedItems.Count = 0 Then
                NumLicence = CheckedList_Utilisateurs.Items(0)
                CheckedList_Utilisateurs.SetItemChecked(0, True)
                CheckedList_Utilisateurs.SetSelected(0, True)
            End If
            ' The user's name box, like the binder's above (the databases tab renames them).
            TextBox_Utilisateur.Text = CheckedList_Utilisateurs.SelectedItem

            GoTo label3
label1:
            TopMost = True
            MsgBox(Trad.StockCar(484), MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, Trad.StockCar(483))
            TopMost = False
            Close()
            End
label3:

            TitreClient.Text = TitreClient.Text & Trad.StockCar(39) & Trim(Str(Index_Classeur_Courant)) & Trad.StockCar(36)

            ' The file name is built from Index_Classeur_Courant. Its last-write date and time are shown when
            ' the file exists.
            If File.Exists(Dossier_Appli & Trad.StockCar(485) & Trim(Str(Index_Classeur_Courant)) & Trad.StockCar(36)) = True Then
                TextBox_Sauve.Text = Trad.StockCar(117) & Trim(Str(Index_Classeur_Courant)) & Trad.StockCar(49) & FormatDateTime(File.GetLastWriteTime(Dossier_Appli & Trad.StockCar(485) & Trim(Str(Index_Classeur_Courant)) & Trad.StockCar(36)), DateFormat.LongDate) & Trad.StockCar(486) & FormatDateTime(File.GetLastWriteTime(Dossier_Appli & Trad.StockCar(485) & Trim(Str(Index_Classeur_Courant)) & Trad.StockCar(36)), DateFormat.ShortTime)
            Else
                TextBox_Sauve.Text = Trad.StockCar(62)
            End If

            ' VB treats an empty string as equal to Nothing, so an empty line also gives the
            ' StockCar(68) title.
            If Num_Licence = Nothing Or NumLicence = Nothing Then
                Text = Trad.StockCar(68)
            Else
                Text = Trad.StockCar(64) + Num_Licence + Trad.StockCar(58) + NumLicence
            End If

            Try
                ' The first start creates the file from the box's current content; later starts
                ' load it.
                If File.Exists(Dossier_Appli & Trad.StockCar(487)) = False Then
                    RichTextBox.SaveFile(Dossier_Appli & Trad.StockCar(487))
                Else
                    RichTextBox.LoadFile(Dossier_Appli & Trad.StockCar(487))
                End If

            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try

        ' This code runs after the licence part, even when that part threw.
        Test = Dossier_Appli & Trad.StockCar(460)
        ' zf (Collector.12) is the same live database path for the databases tab (26, 27, 44, 48).
        zf = Test

        WebBrowser1.Text = Dossier_Appli & "\PROSPECT\"
        Web_Moyen.Text = Dossier_Appli & Trad.StockCar(488)
        Web_Autre.Text = Dossier_Appli & Trad.StockCar(489)

        ' find_option is set to 1 only after the database has loaded. While it is 1, this whole
        ' block is skipped.
        If find_option <> 1 Then

            Try
                If File.Exists(Test) = True Then
                    Path_Base.Text = Test

                    Dim DAOBase As DBEngine = New DBEngineClass

                    Dim MyDatabase As Database = DAOBase.Workspaces(0).OpenDatabase(Application.StartupPath & Trad.StockCar(460))

                    Try
                        ' This raises the Jet lock limit so the column changes on large tables do
                        ' not exceed it.
                        DAOBase.SetOption(SetOptionEnum.dbMaxLocksPerFile, 100000)

                        ' The three ALTER statements run together while B_Id is still a 16-byte
                        ' GUID. A failure is ignored, and the database is closed on both paths
                        ' before OLE DB opens the same file.
                        If MyDatabase.TableDefs("Trans").Fields("B_Id").Size = 16 Then
                            MyDatabase.Execute("ALTER TABLE Trans ALTER COLUMN B_Id Counter")
                            MyDatabase.Execute("ALTER TABLE Trans_CV ALTER COLUMN TB_PARENT_IMAGE Long")
                            MyDatabase.Execute("ALTER TABLE Images_Timbres ALTER COLUMN IT_Trans_Id Long")
                        End If
                        MyDatabase.Close()

                    Catch ex As Exception
                        MyDatabase.Close()
                    End Try

                    BddTimbres = New OleDbConnection(Trad.StockCar(37))
                    BddTimbres.Open()

                    Try
                        Chargement_Choix()
                        Liste_Lots_Thèmes.SelectedIndex = CType(Tabl_Licence(21), Integer)
                        Liste_Pays.SelectedIndex = CType(Tabl_Licence(22), Integer)
                        Liste_Années.SelectedIndex = CType(Tabl_Licence(23), Integer)
                        Liste_Timbres.SelectedIndex = CType(Tabl_Licence(24), Integer)
                        If Tabl_Licence(24) <> Trad.StockCar(40) Then
                            Choix_Référence = Liste_Timbres.Items(CType(Tabl_Licence(24), Integer))
                        Else
                            Choix_Référence = Trad.StockCar(43)
                        End If
                    Catch ex As Exception
                    End Try
                    Lab_Pays.Visible = True
                    Langue_Gravures.SelectedIndex = 1
                    CptDos = 0
                    Bloc_Gravures.BackColor = Color.Lavender

                    Dim SQLCommand1 As OleDbCommand = BddTimbres.CreateCommand()
                    SQLCommand1.CommandText = Trad.StockCar(202)
                    Dim Reader As OleDbDataReader = SQLCommand1.ExecuteReader

                    While Reader.Read()
                        ' Each list gets the distinct non-null values of the first column. An OLE
                        ' DB connection allows one open reader at a time, so each reader is closed
                        ' before the next command runs.
                        If IsDBNull(Reader.GetValue(0)) = False And Me.ComboBox_Dentelure.Items.IndexOf(Reader.GetValue(0)) = -1 Then
                            Me.ComboBox_Dentelure.Items.Add(Reader.GetValue(0))
                        End If
                    End While
                    Reader.Close()

                    Dim SQLCommand2 As OleDbCommand = BddTimbres.CreateCommand()
                    SQLCommand2.CommandText = Trad.StockCar(165) + GetStringSQL(Choix_Pays) + Trad.StockCar(490)
                    Dim Reader2 As OleDbDataReader = SQLCommand2.ExecuteReader

                    While Reader2.Read()
                        If IsDBNull(Reader2.GetValue(0)) = False And ComboBox_Impression.Items.IndexOf(Reader2.GetValue(0)) = -1 Then
                            ComboBox_Impression.Items.Add(Reader2.GetValue(0))
                        End If
                    End While
                    Reader2.Close()

                    Dim SQLCommand3 As OleDbCommand = BddTimbres.CreateCommand()
                    SQLCommand3.CommandText = Trad.StockCar(96) + GetStringSQL(Choix_Pays) + Trad.StockCar(63)
                    Dim Reader3 As OleDbDataReader = SQLCommand3.ExecuteReader

                    While Reader3.Read()
                        If IsDBNull(Reader3.GetValue(0)) = False And ComboBox_Graveur.Items.IndexOf(Reader3.GetValue(0)) = -1 Then
                            ComboBox_Graveur.Items.Add(Reader3.GetValue(0))
                        End If
                    End While
                    Reader3.Close()

                    Dim SQLCommand4 As OleDbCommand = BddTimbres.CreateCommand()
                    SQLCommand4.CommandText = Trad.StockCar(195) + GetStringSQL(Choix_Pays) + Trad.StockCar(183)
                    Dim Reader4 As OleDbDataReader = SQLCommand4.ExecuteReader

                    While Reader4.Read()
                        If IsDBNull(Reader4.GetValue(0)) = False And ComboBox_Dessinateur.Items.IndexOf(Reader4.GetValue(0)) = -1 Then
                            ComboBox_Dessinateur.Items.Add(Reader4.GetValue(0))
                        End If
                    End While
                    Reader4.Close()

                    Lab_Evol2.Text = Trad.StockCar(122)

                    Check_All_Value_Click.Enabled = False
                    BéquilleGamme.Enabled = True
                    Désactivation_Gammes.Enabled = False

                    find_option = 1
                    ' The album views wait for the database: they may redraw from now on.
                    zd = 1

                Else
                    Titre_Base.Text = Trad.StockCar(347)
                    Onglets.SelectedIndex = 0
                    TopMost = True
                    Activate()
                    MsgBox(Trad.StockCar(491), MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, Trad.StockCar(332))

                    MyString = Trad.StockCar(333)
                    Onglets.Enabled = False
                End If

                Me.Cursor = Cursors.Default

                ' The culture is set only after the lists are filled and the sizes converted, so
                ' those earlier values used the previous format. It applies to this thread only.
                Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(Trad.StockCar(203))
                Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator = Trad.StockCar(131)
                Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyGroupSeparator = Trad.StockCar(128)
                Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator = Trad.StockCar(131)
                Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSeparator = Trad.StockCar(128)

                'Récupération des tailles de cadre & de couleur de fond
                If (File.Exists(Dossier_Appli & Trad.StockCar(492)) = False) Or (File.Exists(Dossier_Appli & Trad.StockCar(493)) = False) Then
                    TopMost = True
                    Activate()
                    MsgBox(Trad.StockCar(80), MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, Trad.StockCar(81))
                    Close()
                    End
                End If

                Recup_Taille()

                If Taille_Moyen = Trad.StockCar(467) Then
                    Pays_SelectedIndexChanged(Nothing, Nothing)
                    Reference_SelectedIndexChanged(Nothing, Nothing)
                End If

                'Récupération de l'image d'arrière plan
                If File.Exists(Dossier_Appli & Trad.StockCar(494)) = True Then
                    Dim Mon_Background As FileStream
                    Mon_Background = New FileStream(Dossier_Appli & Trad.StockCar(494), FileMode.Open)

                    Try
                        Recup_Ciel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
                        ' The picture is read once, into a bitmap of its own, so the stream can be
                        ' closed. The preview shows the same bitmap.
                        Using Image_Lue As Image = System.Drawing.Image.FromStream(Mon_Background)
                            Recup_Ciel.BackgroundImage = New Bitmap(Image_Lue)
                        End Using
                        Recup_Ciel.Image = My.Resources.byn

                        AperçuFondEcran.Image = My.Resources.fond_apercu
                        AperçuFondEcran.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
                        AperçuFondEcran.BackgroundImage = Recup_Ciel.BackgroundImage

                    Catch ex As Exception
                        Mon_Background.Close()
                        MsgBox(Trad.StockCar(8), MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, Trad.StockCar(66))
                    End Try
                    Mon_Background.Close()
                End If

                ' This file is deleted at every start.
                If File.Exists(Dossier_Appli & Trad.StockCar(495)) = True Then File.Delete(Dossier_Appli & Trad.StockCar(495))

                OpenFileDialog1.InitialDirectory = Dossier_Appli & Trad.StockCar(489)
                Photo_Primaire.InitialDirectory = Dossier_Appli & Trad.StockCar(488)
                ' The window is placed 147 pixels above the bottom edge of Label_Album, in screen
                ' coordinates. PointAlbum keeps the same point.
                My.Forms.MiseEnPage.Location = New Point(Label_Album.Location.X + Location.X + 5, Label_Album.Location.Y + Label_Album.Height + Location.Y + -147)
                PointAlbum = New Point(Label_Album.Location.X + Location.X + 5, Label_Album.Location.Y + Label_Album.Height + Location.Y + -147)

                'Avertissement mise à jour des données d'estimation
                Try
                    ' Yes deletes the file, so the warning is not shown again. No keeps it, so the
                    ' question comes back at the next start.
                    If File.Exists(Dossier_Appli & Trad.StockCar(496)) Then
                        Dim Reponse As MsgBoxResult
                        Reponse = MsgBox(Trad.StockCar(157), MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, Trad.StockCar(497))
                        If Reponse = MsgBoxResult.Yes Then
                            File.Delete(Dossier_Appli & Trad.StockCar(496))
                        End If
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
                ' Any error in the database part lands here. The cursor reset above may then never
                ' have run.
                Onglets.Enabled = False
                ' The backup is the binder's copy, the file that the close restores first.
                If File.Exists(Dossier_Appli & Trad.StockCar(485) & Trim(Str(Index_Classeur_Courant)) & Trad.StockCar(36)) = False Then
                    Label_ExportMC.Text = Trad.StockCar(83)
                    Label_ExportMC.Visible = True
                Else
                    Label_ExportMC.Text = Trad.StockCar(154)
                    Label_ExportMC.Visible = True
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Vide les listes du catalogue puis remplit celles des pays et des lots depuis la table Timbres,
    ''' avec leurs nombres. Appelée à l'ouverture de la base et après chaque rechargement.
    ''' </summary>
    Private Sub Chargement_Choix()
        Liste_Pays.Items.Clear()
        Liste_Lots_Thèmes.Items.Clear()
        Liste_Années.Items.Clear()
        Liste_Timbres.Items.Clear()
        ' The stamps' keys go with them, so a later lookup by key finds no stale index.
        ListBox_Clés_Timbres.Items.Clear()
        Dim Commande As OleDbCommand = BddTimbres.CreateCommand()
        Commande.CommandText = "SELECT DISTINCT Pays FROM Timbres WHERE Pays IS NOT NULL ORDER BY Pays"
        Dim Lecteur As OleDbDataReader = Commande.ExecuteReader()
        While Lecteur.Read()
            Liste_Pays.Items.Add(Lecteur.GetValue(0))
        End While
        Lecteur.Close()
        Commande.CommandText = "SELECT DISTINCT Lot FROM Timbres WHERE Lot IS NOT NULL ORDER BY Lot"
        Lecteur = Commande.ExecuteReader()
        While Lecteur.Read()
            Liste_Lots_Thèmes.Items.Add(Lecteur.GetValue(0))
        End While
        Lecteur.Close()
        TextBox_Nb_Pays.Text = Liste_Pays.Items.Count
        TextBox_Nb_Lots.Text = Liste_Lots_Thèmes.Items.Count
    End Sub

    ''' <summary>
    ''' Lit la taille de cadre par défaut (première ligne de Trad.StockCar(492), « largeur x hauteur »)
    ''' quand le registre n'en donne pas, et la couleur de fond (première ligne de Trad.StockCar(493)).
    ''' </summary>
    Private Sub Recup_Taille()
        Dim Taille() As String = Split(File.ReadAllLines(Dossier_Appli & Trad.StockCar(492))(0), "x")
        If IsNumeric(Largeur_Site) And IsNumeric(Hauteur_Site) Then
            LCadre = Largeur_Site
            HCadre = Hauteur_Site
        Else
            LCadre = Val(Taille(0))
            HCadre = Val(Taille(1))
        End If
        BackColor = Color.FromName(Trim(File.ReadAllLines(Dossier_Appli & Trad.StockCar(493))(0)))
    End Sub

End Class
