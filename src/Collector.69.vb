Imports System.Xml
Imports System.IO
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

#Region "Fonctions concernant la base de données"

    ''' <summary>
    ''' Set when a reception starts: no image is expected (FlagImages) and a download is under way
    ''' (EnCoursDownload). BaseDeDonneesDejaPresente holds the text shown after a merge.
    ''' </summary>
    Private FlagImages, EnCoursDownload As Boolean
    ''' <summary>
    ''' Only the end of a successful reception assigns this text, and MontreBaseDejaPresente copies
    ''' it into the sharing tab. Before the first reception it is Nothing.
    ''' </summary>
    Private BaseDeDonneesDejaPresente As String

    ''' <summary>
    ''' Handles the receive button in several stages. It downloads and extracts the account's
    ''' archive, then loads every record of the XML into parallel arrays. After three confirmations
    ''' it refreshes the series rows in BddTimbres. For each record it then updates or inserts up to
    ''' three rows, one each for MP, FAL and ACH quantities, and ends with a summary message.
    ''' </summary>
    Private Sub ExportBase_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_Recevoir.Click

        ' PresentationCounter is both the number of records parsed so far and the next free slot
        ' in every parallel array. It later becomes the upper bound of the database loop.
        ' Cpt_Marque counts inserts triggered by the Marque column.
        Dim PresentationCounter, Cpt_Marque As Integer
        Dim Serie As Object
        Dim Sue, Stockage_Xml, Stockage_Htm, Stockage_Zip As String
        Dim Identifier(), Annee(), Categorie(), QteMp(), QteMpB(), QteFal(), QteFalB(), QteAch(), QteAchB(), Reserve(), Presence(), Identificateur(), MontantA(), MontantB(), DateCreation(), DateModification(), VTotale(), Categorie_Cop(), Titre_Cop(), Sous_Categorie_Cop(), Type_Cop(), Marque(), MarqueB(), MarqueC(), Intitule_CopA(), Intitule_CopB(), Intitule_CopC(), VueProduitA(), VueProduitB(), VueProduitC() As String
        Dim Doc As XmlDocument
        Dim ChemOeuvre As XmlNodeList
        Dim NewOeuvre As XmlNode
        Dim InventaireCounter As Object
        Dim TempsDebut As DateTime
        Dim TempsEcoule As TimeSpan
        Dim CmdBdd As OleDbCommand
        Dim rsBdd As OleDbDataReader
        ' These counters are declared As Object, so "+= 1" and the comparisons in the summary are
        ' late-bound. They only hold integers from the reset before the database loop onward.
        Dim Cpt_Maj, Cpt_Fal, Cpt_Ach, Cpt_Mp, Cpt_Nouveau, Cpt_SansAnnee As Object
        Dim TableSQL, TableInsertSQL As Object
        Dim SommeBottom As Object
        Dim SommeMp, SommeFal, SommeAch As Integer
        Dim CtpErr As Integer
        Dim NomSerie As String

        ' Exits before the buttons are disabled, so nothing needs restoring on this path.
        If IsInternetActif() = False Then Exit Sub
        ' Every later exit jumps to Fin, which re-enables both buttons and restores the cursor. An
        ' Exit Sub added below this point would leave the buttons disabled.
        Bouton_Recevoir.Enabled = False
        btnEnvoiFTP.Enabled = False

        ' Serie is an Object holding the account text. It builds both the download URL and the
        ' archive name, so the account must not equal Chaine_Audace.
        Serie = TextBox_Compte_Utilisateur.Text
        If Serie = Chaine_Audace Then
            MsgBox(My.Resources.Chaine_AudaceMessage, MsgBoxStyle.Exclamation, My.Resources.Chaine_Collection)
            TextBox_Compte_Utilisateur.Focus()
            TextBox_Compte_Utilisateur.SelectAll()
            GoTo Fin
        End If
        ' This first confirmation comes before any file is deleted, so answering No leaves
        ' everything untouched.
        If MsgBox(My.Resources.Changement_Bdd, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Resources.Chaine_Collection) = MsgBoxResult.No Then
            GoTo Fin
        End If

        Me.Cursor = Cursors.WaitCursor
        Sue = My.Resources.Chaine_Url_Serveur
        Stockage_Xml = Dossier_Appli + My.Resources.Chaine_1_2
        Stockage_Htm = Dossier_Appli + My.Resources.Chaine_1_3
        Stockage_Zip = Dossier_Appli + My.Resources.Chaine_Prefixe_Archive + Serie + My.Resources.Chaine__dot_Zip
        ' Old XML, HTM and archive files are removed first, so the File.Exists check after the
        ' download only sees files produced by this reception.
        Try
            If File.Exists(Stockage_Xml) Then
                File.Delete(Stockage_Xml)
            End If
            If File.Exists(Stockage_Htm) Then
                File.Delete(Stockage_Htm)
            End If
            If File.Exists(Stockage_Zip) Then
                File.Delete(Stockage_Zip)
            End If

            ' The URL is the server root, a fixed path, the account and a suffix. The file is
            ' saved to Dossier_Appli + Chaine_1_3, the same path as Stockage_Htm.
            My.Computer.Network.DownloadFile(Sue + My.Resources.Chaine_Url_Fichier + Serie + My.Resources.Chaine_XmlZip, Dossier_Appli + My.Resources.Chaine_1_3)
            DezipImages(Dossier_Appli + My.Resources.Chaine_1_3, Dossier_Appli + My.Resources.Chaine_1_1)

            ' After extraction the archive named after the account is expected at Stockage_Zip. If
            ' the download, the extraction or this move throws, the Catch shows one message and
            ' jumps to Fin before any array or database work.
            File.Move(Stockage_Zip, Stockage_Xml)
        Catch ex As Exception
            MsgBox(My.Resources.Chaine_Make_2, MsgBoxStyle.Exclamation, My.Resources.Chaine_Collection)
            GoTo Fin
        End Try

        ' This method never clears these flags, not even at Fin.
        FlagImages = False : EnCoursDownload = True
        ' Index k of every array describes the same XML record. Each array starts with one slot
        ' holding a default: Chaine_Audace for text fields, Chaine_ExNihilo for numeric ones. The
        ' first record then overwrites that slot.
        ReDim Identifier(0) : Identifier(0) = Chaine_Audace
        ReDim Annee(0) : Annee(0) = Chaine_Audace
        ReDim Categorie(0) : Categorie(0) = Chaine_Audace
        ReDim QteMp(0) : QteMp(0) = Chaine_ExNihilo
        ReDim QteMpB(0) : QteMpB(0) = Chaine_ExNihilo
        ReDim QteFal(0) : QteFal(0) = Chaine_ExNihilo
        ReDim QteFalB(0) : QteFalB(0) = Chaine_ExNihilo
        ReDim QteAch(0) : QteAch(0) = Chaine_ExNihilo
        ReDim QteAchB(0) : QteAchB(0) = Chaine_ExNihilo
        ReDim Reserve(0) : Reserve(0) = Chaine_Audace
        ReDim Presence(0) : Presence(0) = Chaine_Audace
        ReDim Identificateur(0) : Identificateur(0) = Chaine_Audace
        ReDim MontantA(0) : MontantA(0) = Chaine_ExNihilo
        ReDim MontantB(0) : MontantB(0) = Chaine_ExNihilo
        ReDim DateCreation(0) : DateCreation(0) = Chaine_Audace
        ReDim DateModification(0) : DateModification(0) = Chaine_Audace
        ReDim VTotale(0) : VTotale(0) = Chaine_ExNihilo
        ReDim Categorie_Cop(0) : Categorie_Cop(0) = Chaine_Audace
        ReDim Titre_Cop(0) : Titre_Cop(0) = Chaine_Audace
        ReDim Sous_Categorie_Cop(0) : Titre_Cop(0) = Chaine_Audace
        ReDim Type_Cop(0) : Titre_Cop(0) = Chaine_Audace
        ReDim Marque(0) : Marque(0) = Chaine_Audace
        ReDim MarqueB(0) : MarqueB(0) = Chaine_Audace
        ReDim MarqueC(0) : MarqueC(0) = Chaine_Audace
        ReDim Intitule_CopA(0) : Intitule_CopA(0) = Chaine_Audace
        ReDim Intitule_CopB(0) : Intitule_CopB(0) = Chaine_Audace
        ReDim Intitule_CopC(0) : Intitule_CopC(0) = Chaine_Audace
        ReDim VueProduitA(0) : VueProduitA(0) = Chaine_Audace
        ReDim VueProduitB(0) : VueProduitB(0) = Chaine_Audace
        ReDim VueProduitC(0) : VueProduitC(0) = Chaine_Audace

        ' If the XML is missing after the move, the user is warned and nothing is read.
        Doc = New XmlDocument
        If File.Exists(Stockage_Xml) Then
            Doc.Load(Stockage_Xml)
        Else
            MsgBox(My.Resources.Chaine_Download_3, MsgBoxStyle.Exclamation, My.Resources.Chaine_Collection)
            GoTo Fin
        End If

        ' Each node returned here is one record; its child elements are read by name in the loop.
        ChemOeuvre = Doc.SelectNodes(Chaine_Export_Entre_Id)                                            ' Chemin d'accès
        ' Both lists are rebuilt per reception. ComboBoxNouveaux gathers identifiers not yet
        ' known, and ListBoxExport gathers each distinct identifier of the file.
        ComboBoxNouveaux.Items.Clear() : ListBoxExport.Items.Clear()                                    ' Effacement de la combobox des séries
        InventaireCounter = ChemOeuvre.Count                                                            ' Nombre d'enregistrements

        Doc.SelectNodes(Chaine_Export_MS_85)
        ' The same start time feeds the elapsed-time label in both loops, so the time shown covers
        ' parsing and database work together.
        TempsDebut = Date.Now

        For PasNomCounter As Integer = 0 To InventaireCounter - 1
            ' The Try covers one record. A missing child element (a Nothing node, so InnerText
            ' throws) or a failing conversion shows the message and moves on. PresentationCounter
            ' is then not advanced, so the next record overwrites the partly filled slot.
            Try
                ' The display refreshes on records 1, 11, 21 and so on. Subtraction binds tighter
                ' than &, so the seconds part is computed before concatenation. For 125 s elapsed:
                ' Int(2.08) = 2 minutes and 125 − 120 = 5 seconds.
                If (PasNomCounter Mod 10) = 1 Then
                    Application.DoEvents()
                    TempsEcoule = Date.Now.Subtract(TempsDebut)

                    lblnb1ma.Text = My.Resources.Chaine_Rib5_9 & Int(TempsEcoule.TotalMinutes) & My.Resources.Chaine_Make_13 & Int(TempsEcoule.TotalSeconds) - 60.0 * Int(TempsEcoule.TotalMinutes) & My.Resources.Chaine_Export_Secondes_5_16
                    Onglets.SelectedIndex = 7
                End If
                ' NewOeuvre(name) returns the first child element with that name. Every field
                ' below is that child's text with Chaine_Export_2_9 replaced by Chaine_Export_10.
                NewOeuvre = ChemOeuvre.Item(PasNomCounter)

                Marque(PresentationCounter) = NewOeuvre(Chaine_Export_MV_0).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                MarqueB(PresentationCounter) = NewOeuvre(Chaine_Export_MV_5).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                MarqueC(PresentationCounter) = NewOeuvre(Chaine_Export_MV_8).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                Identifier(PresentationCounter) = NewOeuvre(Chaine_Export_MV_27).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                ' The identifier is cut to 64 characters before the list lookups, so the lists and
                ' later SQL conditions use the same truncated text. A 70-character identifier
                ' keeps its first 64.
                If Identifier(PresentationCounter).Length > 64 Then Identifier(PresentationCounter) = Identifier(PresentationCounter).Substring(0, 64)
                ' An identifier goes into ComboBoxNouveaux only if it meets all of these: not
                ' already in that list, absent from ListBox_Areas, not one of the two excluded
                ' values, and its Marque differs from Chaine_Export_Arrow.
                If ComboBoxNouveaux.Items.IndexOf(Identifier(PresentationCounter)) = -1 And ListBox_Areas.Items.IndexOf(Identifier(PresentationCounter)) = -1 And Identifier(PresentationCounter) <> Chaine_Export_1_5 And Identifier(PresentationCounter) <> Chaine_Export_1_6 Then
                    If Marque(PresentationCounter) <> Chaine_Export_Arrow Then ComboBoxNouveaux.Items.Add(Identifier(PresentationCounter))
                End If
                ' ListBoxExport gets each identifier once, whatever its markers, and drives the
                ' series updates below.
                If ListBoxExport.Items.IndexOf(Identifier(PresentationCounter)) = -1 Then
                    ListBoxExport.Items.Add(Identifier(PresentationCounter))
                End If
                Annee(PresentationCounter) = NewOeuvre(Chaine_Export_MV_41).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                ' A non-numeric year becomes the Chaine_export_0 resource. Inserts that carry this
                ' value are counted as records without a year.
                If Not IsNumeric(Annee(PresentationCounter)) Then Annee(PresentationCounter) = My.Resources.Chaine_export_0
                Categorie(PresentationCounter) = NewOeuvre(Chaine_Export_MV_44).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                ' Categorie is cut to 16 characters; it is part of the WHERE condition used to
                ' find existing rows.
                If Categorie(PresentationCounter).Length > 16 Then Categorie(PresentationCounter) = Categorie(PresentationCounter).Substring(0, 16)
                QteMp(PresentationCounter) = NewOeuvre(Chaine_Export_MV_47).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                ' Non-numeric quantities fall back to Chaine_ExNihilo, since the sums below
                ' convert these texts with CType(…, Integer).
                If Not IsNumeric(QteMp(PresentationCounter)) Then QteMp(PresentationCounter) = Chaine_ExNihilo
                QteMpB(PresentationCounter) = NewOeuvre(Chaine_Export_MV_50).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Not IsNumeric(QteMpB(PresentationCounter)) Then QteMpB(PresentationCounter) = Chaine_ExNihilo
                QteFal(PresentationCounter) = NewOeuvre(Chaine_Export_MV_53).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Not IsNumeric(QteFal(PresentationCounter)) Then QteFal(PresentationCounter) = Chaine_ExNihilo
                QteFalB(PresentationCounter) = NewOeuvre(Chaine_Export_MV_56).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Not IsNumeric(QteFalB(PresentationCounter)) Then QteFalB(PresentationCounter) = Chaine_ExNihilo
                QteAch(PresentationCounter) = NewOeuvre(Chaine_Export_MV_68).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Not IsNumeric(QteAch(PresentationCounter)) Then QteAch(PresentationCounter) = Chaine_ExNihilo
                QteAchB(PresentationCounter) = NewOeuvre(Chaine_Export_MV_70).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Not IsNumeric(QteAchB(PresentationCounter)) Then QteAchB(PresentationCounter) = Chaine_ExNihilo
                Presence(PresentationCounter) = NewOeuvre(Chaine_Export_MV_69).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                ' Presence and Identificateur are limited to 512 characters.
                If Presence(PresentationCounter).Length > 512 Then Presence(PresentationCounter) = Presence(PresentationCounter).Substring(0, 512)
                Identificateur(PresentationCounter) = NewOeuvre(Chaine_Export_MV_124).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Identificateur(PresentationCounter).Length > 512 Then Identificateur(PresentationCounter) = Identificateur(PresentationCounter).Substring(0, 512)
                ' Amounts also get Chaine_Magic_0 replaced by Chaine_Magic_1 before the numeric
                ' test.
                MontantA(PresentationCounter) = NewOeuvre(Chaine_Export_MV_75).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10).Replace(Chaine_Magic_0, Chaine_Magic_1)
                ' OrElse makes CDec run only on text that passed IsNumeric. Both a non-numeric
                ' amount and a zero amount become Chaine_ExNihilo.
                If Not IsNumeric(MontantA(PresentationCounter)) OrElse CDec(MontantA(PresentationCounter)) = 0 Then MontantA(PresentationCounter) = Chaine_ExNihilo
                MontantB(PresentationCounter) = NewOeuvre(Chaine_Export_MV_76).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10).Replace(Chaine_Magic_0, Chaine_Magic_1)
                If Not IsNumeric(MontantB(PresentationCounter)) OrElse CDec(MontantB(PresentationCounter)) = 0 Then MontantB(PresentationCounter) = Chaine_ExNihilo
                DateCreation(PresentationCounter) = NewOeuvre(Chaine_Export_MV_73).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                ' When the date text does not parse, the code retries with Chaine_Export_Date in
                ' front. It keeps the prefixed form if that parses, otherwise the field becomes
                ' Chaine_Audace.
                If Not IsDate(DateCreation(PresentationCounter)) Then
                    If IsDate(Chaine_Export_Date + DateCreation(PresentationCounter)) Then
                        DateCreation(PresentationCounter) = Chaine_Export_Date + DateCreation(PresentationCounter)
                    Else : DateCreation(PresentationCounter) = Chaine_Audace
                    End If
                End If
                DateModification(PresentationCounter) = NewOeuvre(Chaine_Export_MV_74).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Not IsDate(DateModification(PresentationCounter)) Then
                    If IsDate(Chaine_Export_Date + DateModification(PresentationCounter)) Then
                        DateModification(PresentationCounter) = Chaine_Export_Date + DateModification(PresentationCounter)
                    Else : DateModification(PresentationCounter) = Chaine_Audace
                    End If
                End If
                ' Unlike the amounts, a zero VTotale is kept as is; only non-numeric text is
                ' replaced.
                VTotale(PresentationCounter) = NewOeuvre(Chaine_Export_MV_82).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Not IsNumeric(VTotale(PresentationCounter)) Then VTotale(PresentationCounter) = Chaine_ExNihilo

                ' The four classification texts are each cut to 50 characters.
                Categorie_Cop(PresentationCounter) = NewOeuvre(Chaine_Export_MV_83).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Categorie_Cop(PresentationCounter).Length > 50 Then Categorie_Cop(PresentationCounter) = Categorie_Cop(PresentationCounter).Substring(0, 50)
                Titre_Cop(PresentationCounter) = NewOeuvre(Chaine_Export_MV_84).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Titre_Cop(PresentationCounter).Length > 50 Then Titre_Cop(PresentationCounter) = Titre_Cop(PresentationCounter).Substring(0, 50)
                Sous_Categorie_Cop(PresentationCounter) = NewOeuvre(Chaine_Export_MV_85).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Sous_Categorie_Cop(PresentationCounter).Length > 50 Then Sous_Categorie_Cop(PresentationCounter) = Sous_Categorie_Cop(PresentationCounter).Substring(0, 50)
                Type_Cop(PresentationCounter) = NewOeuvre(Chaine_Export_MV_86).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Type_Cop(PresentationCounter).Length > 50 Then Type_Cop(PresentationCounter) = Type_Cop(PresentationCounter).Substring(0, 50)
                ' The three Intitule texts are each cut to 512 characters. A, B and C are later
                ' written by the MP, FAL and ACH inserts respectively.
                Intitule_CopA(PresentationCounter) = NewOeuvre(Chaine_Export_MV_88).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Intitule_CopA(PresentationCounter).Length > 512 Then Intitule_CopA(PresentationCounter) = Intitule_CopA(PresentationCounter).Substring(0, 512)
                Intitule_CopB(PresentationCounter) = NewOeuvre(Chaine_Export_MV_89).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Intitule_CopB(PresentationCounter).Length > 512 Then Intitule_CopB(PresentationCounter) = Intitule_CopB(PresentationCounter).Substring(0, 512)
                Intitule_CopC(PresentationCounter) = NewOeuvre(Chaine_Export_MV_90).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10)
                If Intitule_CopC(PresentationCounter).Length > 512 Then Intitule_CopC(PresentationCounter) = Intitule_CopC(PresentationCounter).Substring(0, 512)
                ' VueProduit values follow the amount rule: a non-numeric or zero value is
                ' replaced. VueProduitC goes to the MP row, VueProduitA to the FAL row and
                ' VueProduitB to the ACH row.
                VueProduitA(PresentationCounter) = NewOeuvre(Chaine_Export_MV_91).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10).Replace(Chaine_Magic_0, Chaine_Magic_1)
                If Not IsNumeric(VueProduitA(PresentationCounter)) OrElse CDec(VueProduitA(PresentationCounter)) = 0 Then VueProduitA(PresentationCounter) = Chaine_ExNihilo
                VueProduitB(PresentationCounter) = NewOeuvre(Chaine_Export_MV_92).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10).Replace(Chaine_Magic_0, Chaine_Magic_1)
                If Not IsNumeric(VueProduitB(PresentationCounter)) OrElse CDec(VueProduitB(PresentationCounter)) = 0 Then VueProduitB(PresentationCounter) = Chaine_ExNihilo
                VueProduitC(PresentationCounter) = NewOeuvre(Chaine_Export_MV_93).InnerText.Replace(Chaine_Export_2_9, Chaine_Export_10).Replace(Chaine_Magic_0, Chaine_Magic_1)
                If Not IsNumeric(VueProduitC(PresentationCounter)) OrElse CDec(VueProduitC(PresentationCounter)) = 0 Then VueProduitC(PresentationCounter) = Chaine_ExNihilo

                ' The slot is committed only after every field succeeded; each array then grows by
                ' one for the next record. After 3 good records PresentationCounter is 3, the
                ' arrays span 0..3, and slot 3 stays Nothing.
                PresentationCounter += 1
                ReDim Preserve Reserve(PresentationCounter)
                ReDim Preserve Identifier(PresentationCounter)
                ReDim Preserve Annee(PresentationCounter)
                ReDim Preserve Categorie(PresentationCounter)
                ReDim Preserve QteMp(PresentationCounter)
                ReDim Preserve QteFal(PresentationCounter)
                ReDim Preserve QteAch(PresentationCounter)
                ReDim Preserve QteMpB(PresentationCounter)
                ReDim Preserve QteFalB(PresentationCounter)
                ReDim Preserve QteAchB(PresentationCounter)
                ReDim Preserve Presence(PresentationCounter)
                ReDim Preserve Identificateur(PresentationCounter)
                ReDim Preserve MontantA(PresentationCounter)
                ReDim Preserve MontantB(PresentationCounter)
                ReDim Preserve DateCreation(PresentationCounter)
                ReDim Preserve DateModification(PresentationCounter)
                ReDim Preserve VTotale(PresentationCounter)
                ReDim Preserve Categorie_Cop(PresentationCounter)
                ReDim Preserve Titre_Cop(PresentationCounter)
                ReDim Preserve Sous_Categorie_Cop(PresentationCounter)
                ReDim Preserve Type_Cop(PresentationCounter)
                ReDim Preserve Marque(PresentationCounter)
                ReDim Preserve MarqueB(PresentationCounter)
                ReDim Preserve MarqueC(PresentationCounter)
                ReDim Preserve Intitule_CopA(PresentationCounter)
                ReDim Preserve Intitule_CopB(PresentationCounter)
                ReDim Preserve Intitule_CopC(PresentationCounter)
                ReDim Preserve VueProduitA(PresentationCounter)
                ReDim Preserve VueProduitB(PresentationCounter)
                ReDim Preserve VueProduitC(PresentationCounter)
            Catch ex As Exception
                ' One message box appears per failing record, and the loop continues with the next
                ' one.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Resources.Chaine_Collection)
            End Try
        Next PasNomCounter
        Chargement_Choix()

        ' The second confirmation still comes before any database write. Refusing deletes the
        ' extracted XML.
        If MsgBox(My.Resources.Changement_Bdd2, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Resources.Chaine_Collection) = MsgBoxResult.No Then
            If File.Exists(Stockage_Xml) Then
                File.Delete(Stockage_Xml)
            End If
            GoTo Fin
        End If

        ' One command on the current BddTimbres connection serves every statement below; only its
        ' CommandText changes between runs.
        CmdBdd = BddTimbres.CreateCommand

        ' The third confirmation is the last point where refusing leaves the database unchanged.
        If MsgBox(My.Resources.Changement_RAZ, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Resources.Chaine_Collection) = MsgBoxResult.No Then
            If File.Exists(Stockage_Xml) Then
                File.Delete(Stockage_Xml)
            End If
            GoTo Fin
        End If

        ' For each distinct identifier of the file, runs a statement made of Chaine_Export_UPDate,
        ' the identifier as produced by GetStringSQL, and Chaine_Setdate1.
        If ListBoxExport.Items.Count > 0 Then
            For Index As Integer = 0 To ListBoxExport.Items.Count - 1
                CmdBdd.CommandText = Chaine_Export_UPDate + GetStringSQL(CType(ListBoxExport.Items(Index), String)) + Chaine_Setdate1
                CmdBdd.ExecuteNonQuery()
            Next Index
        End If

        ' This second statement runs only for identifiers already present in ListBox_Areas.
        For Index As Integer = 0 To ListBoxExport.Items.Count - 1
            NomSerie = CType(ListBoxExport.Items(Index), String)
            If ListBox_Areas.Items.IndexOf(NomSerie) <> -1 Then
                CmdBdd.CommandText = Chaine_Export_UPDate_Base + GetStringSQL(NomSerie) + Chaine_Magic_2
                CmdBdd.ExecuteNonQuery()
            End If
        Next Index

        ' Cpt_Maj counts updates of existing rows and Cpt_Mp counts records whose MP+FAL+ACH total
        ' is positive. Cpt_Fal and Cpt_Ach count FAL and ACH inserts, Cpt_Nouveau counts
        ' marker-driven inserts, and Cpt_SansAnnee counts those inserts whose year was replaced.
        Cpt_Maj = 0 : Cpt_Fal = 0 : Cpt_Ach = 0 : Cpt_Mp = 0 : Cpt_Nouveau = 0 : Cpt_SansAnnee = 0
        ' TableSQL names the table searched for an existing row; TableInsertSQL names the table
        ' receiving the inserts.
        TableSQL = Chaine_Export_Export
        TableInsertSQL = Chaine_Export_UPDATE_23

        ' Erreur holds 25 entries (0 to 24), each set to Chaine_Export_Vide. The Do loop runs with
        ' CtpErr = 0..24 and stops at 25; CtpErr is then reused as the record index below.
        Dim Erreur(24) As String : CtpErr = 0 : Do : Erreur(CtpErr) = Chaine_Export_Vide : CtpErr += 1 : Loop Until CtpErr = 25
        ProgressBarFTP.Minimum = 0 : ProgressBarFTP.Maximum = PresentationCounter
        Label_ExportMC.Visible = True
        ' Runs over slots 0..PresentationCounter−1, which leaves out the trailing empty slot.
        For CtpErr = 0 To PresentationCounter - 1
            ' On records 1, 11, 21…, CancelPressed is cleared just before DoEvents. Only a cancel
            ' processed during that DoEvents is seen, and only if confirmed. Exit For keeps every
            ' row already written and still produces the summary.
            If (CtpErr Mod 10) = 1 Then
                CancelPressed = False : ProgressBarFTP.Value = CtpErr
                Application.DoEvents()
                Label_ExportMC.Text = My.Resources.Chaine_Export_1_7 & (CtpErr + 1) & My.Resources.Chaine_Export_of & PresentationCounter & My.Resources.Chaine_Export_Au5 & Identifier(CtpErr) & My.Resources.Chaine_Export_AugmentationExport & Annee(CtpErr) & Chaine_Export_Fleche_2
                TempsEcoule = Date.Now.Subtract(TempsDebut)
                lblnb1ma.Text = My.Resources.Chaine_Rib5_9 & Int(TempsEcoule.TotalMinutes) & My.Resources.Chaine_Make_13 & Int(TempsEcoule.TotalSeconds) - 60.0 * Int(TempsEcoule.TotalMinutes) & My.Resources.Chaine_Export_Secondes_5_16
                Onglets.SelectedIndex = 7
                If CancelPressed = True Then
                    If MsgBox(My.Resources.Cancel_Gen_7_2, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Resources.Chaine_Reperage_5) = MsgBoxResult.Yes Then Exit For
                End If
            End If

            Dim ComposeErreur As Boolean = False

            ' Condition matches on identifier, numeric year and category. Val turns the year text
            ' into a number, e.g. "1998" → 1998 → "1998". The same condition later serves as the
            ' WHERE of the update.
            Dim Condition As Object = Chaine_WhereIdentifier + GetStringSQL(Identifier(CtpErr)) + Chaine_ETANUMEROTECOLL + GetDoubleSQL(CStr(Val(Annee(CtpErr)))) + Chaine_ETIDENTIFIER + GetStringSQL(Categorie(CtpErr)) + Chaine_Setdate1
            CmdBdd.CommandText = Chaine_Select + TableSQL + Chaine_Where + Condition
            ' The reader shares CmdBdd, so it must be closed before the command runs again.
            rsBdd = CmdBdd.ExecuteReader

            ' When a row matches, its first row is read. Champ is first reset from Erreur for 24
            ' entries, then columns 0 to 24 are all overwritten. This needs at least 25 columns in
            ' the result and 25 slots in Champ.
            If rsBdd.HasRows Then

                ' L'enregistrement existe déjà.
                rsBdd.Read()

                ' Recopie de l'enregistrement courant dans la table de mise à jour
                Array.Copy(Erreur, Champ, 24)

                For Compteur As Integer = 0 To 24
                    Champ(Compteur) = CType(GetStringSQL(rsBdd.GetValue(Compteur).ToString()), String)
                Next Compteur

                ' Drops the first and last character of Champ(2). A 6-character value keeps its
                ' middle 4.
                Champ(2) = Champ(2).Substring(1, Champ(2).Length - 2)

                ' ComposeErreur = True selects the update branch instead of the marker-driven
                ' insert.
                ComposeErreur = True

                rsBdd.Close()
            End If
            ' Closed whether or not a row was found, so the command is free for the next
            ' statement.
            rsBdd.Close()

            ' MP total = main + B quantity, for example "2" + "3" → 5. FAL and ACH totals are
            ' built the same way; a record enters this block if the three totals together are
            ' positive.
            SommeMp = CType(QteMp(CtpErr), Integer) + CType(QteMpB(CtpErr), Integer)
            SommeFal = CType(QteFal(CtpErr), Integer) + CType(QteFalB(CtpErr), Integer)
            SommeAch = CType(QteAch(CtpErr), Integer) + CType(QteAchB(CtpErr), Integer)

            ' S'il y a des MP, FAL ou ACH
            If SommeMp + SommeFal + SommeAch > 0 Then
                ' The existing row receives fields 3 to 18 from the download, with the MP total in
                ' slot 7 and QteMpB in slot 8. Identifier, year and category stay as matched by
                ' Condition.
                If ComposeErreur Then
                    Champ(3) = CType(GetStringSQL(CType(Identificateur(CtpErr), String)), String)
                    Champ(4) = CType(GetStringSQL(CType(Presence(CtpErr), String)), String)
                    Champ(5) = CType(GetDoubleSQL(CType(MontantA(CtpErr), String)), String)
                    Champ(6) = CType(GetDoubleSQL(CType(MontantB(CtpErr), String)), String)
                    Champ(7) = CType(GetDoubleSQL(CType(SommeMp, String)), String)
                    Champ(8) = CType(GetDoubleSQL(CType(QteMpB(CtpErr), String)), String)
                    Champ(9) = CType(GetStringSQL(CType(Identifier(CtpErr), String)), String)
                    Champ(10) = CType(GetStringSQL(CType(DateCreation(CtpErr), String)), String)
                    Champ(11) = CType(GetStringSQL(CType(DateModification(CtpErr), String)), String)
                    Champ(12) = CType(GetDoubleSQL(CType(VTotale(CtpErr), String)), String)
                    Champ(13) = CType(GetStringSQL(CType(Categorie_Cop(CtpErr), String)), String)
                    Champ(14) = CType(GetStringSQL(CType(Titre_Cop(CtpErr), String)), String)
                    Champ(15) = CType(GetStringSQL(CType(Sous_Categorie_Cop(CtpErr), String)), String)
                    Champ(16) = CType(GetStringSQL(CType(Type_Cop(CtpErr), String)), String)
                    Champ(17) = CType(GetDoubleSQL(CType(VueProduitC(CtpErr), String)), String)
                    Champ(18) = CType(GetStringSQL(CType(Intitule_CopA(CtpErr), String)), String)
                    CmdBdd.CommandText = Chaine_Maj + Champ(7) + Chaine_Virgule7 + Champ(8) + Chaine_ScripOptimum + Champ(3) + Chaine_Virgule11 + Champ(4) + Chaine_Virgule24 + Champ(5) + Chaine_Virgule4 + Champ(6) + Chaine_Virgule + Champ(9) + Chaine_Virgule13 + Champ(10) + Chaine_Virgule25 + Champ(11) + Chaine_Virgule5 + Champ(12) + Chaine_Virgule3 + Champ(13) + Chaine_Virgule30 + Champ(14) + Chaine_Virgule9 + Champ(15) + Chaine_Virgule8 + Champ(16) + Chaine_Magic_3 + Champ(17) + Chaine_Magic_4 + Champ(18) + Chaine_Export_Setselect + Condition
                    CmdBdd.ExecuteNonQuery()
                    rsBdd.Close()
                    Cpt_Maj += 1
                Else
                    ' A row is inserted only in one of three marker cases. The first is Marque
                    ' equal to Chaine_Export_Arrow, counted in Cpt_Marque. The other two, counted
                    ' in Cpt_Nouveau, require an identifier not in ComboBoxNouveaux plus either
                    ' MarqueC = Arrow with Marque = Chaine_Audace, or all three markers equal to
                    ' Chaine_Audace. A record meeting several cases increments several counters.
                    Dim Compte_MP As Boolean = False
                    If Marque(CtpErr) = Chaine_Export_Arrow Then Compte_MP = True : Cpt_Marque += 1
                    If ComboBoxNouveaux.Items.IndexOf(Identifier(CtpErr)) = -1 And MarqueC(CtpErr) = Chaine_Export_Arrow And Marque(CtpErr) = Chaine_Audace Then Compte_MP = True : Cpt_Nouveau += 1
                    If ComboBoxNouveaux.Items.IndexOf(Identifier(CtpErr)) = -1 And MarqueC(CtpErr) = Chaine_Audace And MarqueB(CtpErr) = Chaine_Audace And Marque(CtpErr) = Chaine_Audace Then Compte_MP = True : Cpt_Nouveau += 1
                    If Compte_MP Then
                        Champ(1) = CType(GetStringSQL(CType(Categorie(CtpErr), String)), String)
                        ' Compares against the same resource that replaced non-numeric years
                        ' during parsing.
                        If Annee(CtpErr) = My.Resources.Chaine_export_0 Then Cpt_SansAnnee += 1
                        Champ(2) = CType(GetDoubleSQL(CType(Annee(CtpErr), String)), String)
                        Champ(3) = CType(GetStringSQL(CType(Identificateur(CtpErr), String)), String)
                        Champ(4) = CType(GetStringSQL(CType(Presence(CtpErr), String)), String)
                        Champ(5) = CType(GetDoubleSQL(CType(MontantA(CtpErr), String)), String)
                        Champ(6) = CType(GetDoubleSQL(CType(MontantB(CtpErr), String)), String)
                        Champ(7) = CType(GetDoubleSQL(CType(SommeMp, String)), String)
                        Champ(8) = CType(GetDoubleSQL(CType(QteMpB(CtpErr), String)), String)
                        Champ(9) = CType(GetStringSQL(CType(Identifier(CtpErr), String)), String)
                        Champ(10) = CType(GetStringSQL(CType(DateCreation(CtpErr), String)), String)
                        Champ(11) = CType(GetStringSQL(CType(DateModification(CtpErr), String)), String)
                        Champ(12) = CType(GetDoubleSQL(CType(VTotale(CtpErr), String)), String)
                        Champ(13) = CType(GetStringSQL(CType(Categorie_Cop(CtpErr), String)), String)
                        Champ(14) = CType(GetStringSQL(CType(Titre_Cop(CtpErr), String)), String)
                        Champ(15) = CType(GetStringSQL(CType(Sous_Categorie_Cop(CtpErr), String)), String)
                        Champ(16) = CType(GetStringSQL(CType(Type_Cop(CtpErr), String)), String)
                        Champ(17) = CType(GetDoubleSQL(CType(VueProduitC(CtpErr), String)), String)
                        Champ(18) = CType(GetStringSQL(CType(Intitule_CopA(CtpErr), String)), String)
                        ' Column order: category, year, then fields 3 to 18. Chaine_Virgule26 is
                        ' the separator before Champ(16).
                        CmdBdd.CommandText = Chaine_ExportInsertInto + TableInsertSQL + Chaine_Values + Champ(1) + Chaine_Virgule1 + Champ(2) + Chaine_Virgule1 + Champ(3) + Chaine_Virgule1 + Champ(4) + Chaine_Virgule1 + Champ(5) + Chaine_Virgule1 + Champ(6) + Chaine_Virgule1 + Champ(7) + Chaine_Virgule1 + Champ(8) + Chaine_Virgule1 + Champ(9) + Chaine_Virgule1 + Champ(10) + Chaine_Virgule1 + Champ(11) + Chaine_Virgule1 + Champ(12) + Chaine_Virgule1 + Champ(13) + Chaine_Virgule1 + Champ(14) + Chaine_Virgule1 + Champ(15) + Chaine_Virgule26 + Champ(16) + Chaine_Magic_1 + Champ(17) + Chaine_Magic_1 + Champ(18) + Chaine_Magic_2
                        CmdBdd.ExecuteNonQuery()
                        rsBdd.Close()
                    End If
                    rsBdd.Close()
                End If
                ' Counted for every record with a positive total, whether it was updated, inserted
                ' or skipped. The summary uses this gap.
                Cpt_Mp += 1
            End If

            ' SommeMp is reused for the FAL total. With QteFal "1" and QteFalB "0" it is 1, so one
            ' FAL row is inserted with QteFalB, VueProduitA and Intitule_CopB.
            SommeMp = CType(QteFal(CtpErr), Integer) + CType(QteFalB(CtpErr), Integer)
            If SommeMp > 0 Then
                ' FAL rows are inserted only for identifiers absent from ComboBoxNouveaux, whether
                ' or not a matching row existed.
                If ComboBoxNouveaux.Items.IndexOf(Identifier(CtpErr)) = -1 Then
                    Champ(3) = CType(GetStringSQL(CType(Identificateur(CtpErr), String)), String)
                    Champ(4) = CType(GetStringSQL(CType(Presence(CtpErr), String)), String)
                    Champ(5) = CType(GetDoubleSQL(CType(MontantA(CtpErr), String)), String)
                    Champ(6) = CType(GetDoubleSQL(CType(MontantB(CtpErr), String)), String)
                    Champ(7) = CType(GetDoubleSQL(CType(SommeMp, String)), String)
                    Champ(8) = CType(GetDoubleSQL(CType(QteFalB(CtpErr), String)), String)
                    Champ(9) = CType(GetStringSQL(CType(Identifier(CtpErr), String)), String)
                    Champ(10) = CType(GetStringSQL(CType(DateCreation(CtpErr), String)), String)
                    Champ(11) = CType(GetStringSQL(CType(DateModification(CtpErr), String)), String)
                    Champ(12) = CType(GetDoubleSQL(CType(VTotale(CtpErr), String)), String)
                    Champ(13) = CType(GetStringSQL(CType(Categorie_Cop(CtpErr), String)), String)
                    Champ(14) = CType(GetStringSQL(CType(Titre_Cop(CtpErr), String)), String)
                    Champ(15) = CType(GetStringSQL(CType(Sous_Categorie_Cop(CtpErr), String)), String)
                    Champ(16) = CType(GetStringSQL(CType(Type_Cop(CtpErr), String)), String)
                    Champ(17) = CType(GetDoubleSQL(CType(VueProduitA(CtpErr), String)), String)
                    Champ(18) = CType(GetStringSQL(CType(Intitule_CopB(CtpErr), String)), String)
                    ' Same column order as the MP insert, with category and year written directly.
                    ' The year goes in unquoted as CStr(Val(...)), and Chaine_Virgule27 stands
                    ' before Champ(16).
                    CmdBdd.CommandText = Chaine_ExportInsertInto + TableInsertSQL + Chaine_Values + GetStringSQL(Categorie(CtpErr)) + Chaine_Virgule1 + CStr(Val(Annee(CtpErr))) + Chaine_Virgule1 + Champ(3) + Chaine_Virgule1 + Champ(4) + Chaine_Virgule1 + Champ(5) + Chaine_Virgule1 + Champ(6) + Chaine_Virgule1 + Champ(7) + Chaine_Virgule1 + Champ(8) + Chaine_Virgule1 + Champ(9) + Chaine_Virgule1 + Champ(10) + Chaine_Virgule1 + Champ(11) + Chaine_Virgule1 + Champ(12) + Chaine_Virgule1 + Champ(13) + Chaine_Virgule1 + Champ(14) + Chaine_Virgule1 + Champ(15) + Chaine_Virgule27 + Champ(16) + Chaine_Magic_1 + Champ(17) + Chaine_Magic_1 + Champ(18) + Chaine_Magic_2
                    CmdBdd.ExecuteNonQuery()
                    Cpt_Fal += 1
                End If
            End If

            ' The ACH total follows the FAL pattern, using QteAchB, VueProduitB and Intitule_CopC,
            ' with Chaine_Virgule28 before Champ(16).
            SommeMp = CType(QteAch(CtpErr), Integer) + CType(QteAchB(CtpErr), Integer)
            If SommeMp > 0 Then
                If ComboBoxNouveaux.Items.IndexOf(Identifier(CtpErr)) = -1 Then
                    Champ(3) = CType(GetStringSQL(CType(Identificateur(CtpErr), String)), String)
                    Champ(4) = CType(GetStringSQL(CType(Presence(CtpErr), String)), String)
                    Champ(5) = CType(GetDoubleSQL(CType(MontantA(CtpErr), String)), String)
                    Champ(6) = CType(GetDoubleSQL(CType(MontantB(CtpErr), String)), String)
                    Champ(7) = CType(GetDoubleSQL(CType(SommeMp, String)), String)
                    Champ(8) = CType(GetDoubleSQL(CType(QteAchB(CtpErr), String)), String)
                    Champ(9) = CType(GetStringSQL(CType(Identifier(CtpErr), String)), String)
                    Champ(10) = CType(GetStringSQL(CType(DateCreation(CtpErr), String)), String)
                    Champ(11) = CType(GetStringSQL(CType(DateModification(CtpErr), String)), String)
                    Champ(12) = CType(GetDoubleSQL(CType(VTotale(CtpErr), String)), String)
                    Champ(13) = CType(GetStringSQL(CType(Categorie_Cop(CtpErr), String)), String)
                    Champ(14) = CType(GetStringSQL(CType(Titre_Cop(CtpErr), String)), String)
                    Champ(15) = CType(GetStringSQL(CType(Sous_Categorie_Cop(CtpErr), String)), String)
                    Champ(16) = CType(GetStringSQL(CType(Type_Cop(CtpErr), String)), String)
                    Champ(17) = CType(GetDoubleSQL(CType(VueProduitB(CtpErr), String)), String)
                    Champ(18) = CType(GetStringSQL(CType(Intitule_CopC(CtpErr), String)), String)
                    CmdBdd.CommandText = Chaine_ExportInsertInto + TableInsertSQL + Chaine_Values + GetStringSQL(Categorie(CtpErr)) + Chaine_Virgule1 + CStr(Val(Annee(CtpErr))) + Chaine_Virgule1 + Champ(3) + Chaine_Virgule1 + Champ(4) + Chaine_Virgule1 + Champ(5) + Chaine_Virgule1 + Champ(6) + Chaine_Virgule1 + Champ(7) + Chaine_Virgule1 + Champ(8) + Chaine_Virgule1 + Champ(9) + Chaine_Virgule1 + Champ(10) + Chaine_Virgule1 + Champ(11) + Chaine_Virgule1 + Champ(12) + Chaine_Virgule1 + Champ(13) + Chaine_Virgule1 + Champ(14) + Chaine_Virgule1 + Champ(15) + Chaine_Virgule28 + Champ(16) + Chaine_Magic_1 + Champ(17) + Chaine_Magic_1 + Champ(18) + Chaine_Magic_2
                    CmdBdd.ExecuteNonQuery()
                    Cpt_Ach += 1
                End If
            End If

        Next CtpErr
        Label_ExportMC.Visible = False
        lblnb1ma.Text = Chaine_Export_Fini
        ' The connection is closed and reopened from ChaineConnection, so BddTimbres is left open
        ' on a fresh connection; CmdBdd stays tied to the closed one.
        BddTimbres.Close()
        BddTimbres = New OleDbConnection(ChaineConnection)
        BddTimbres.Open()
        If File.Exists(Stockage_Xml) Then
            File.Delete(Stockage_Xml)
        End If

        ' Each summary piece starts with Chaine_Saut, and each count picks a singular or plural
        ' resource. With Cpt_Marque = 3 the text becomes Chaine_Saut & "3" & Chaine_Pres_Prod_18.
        SommeBottom = Chaine_Audace
        If Cpt_Marque > 1 Then
            SommeBottom = Chaine_Saut & Cpt_Marque & My.Resources.Chaine_Pres_Prod_18
        End If
        If Cpt_Marque = 1 Then
            SommeBottom = Chaine_Saut & Cpt_Marque & My.Resources.Chaine_1_Pres
        End If
        If Cpt_Nouveau = 1 Then
            SommeBottom += Chaine_Saut & CStr(Cpt_Nouveau) & My.Resources.Chaine_1_Visu
        End If
        If Cpt_Nouveau > 1 Then
            SommeBottom += Chaine_Saut & CStr(Cpt_Nouveau) & My.Resources.Chaine_plsr_Vis
        End If
        If Cpt_SansAnnee = 1 Then
            SommeBottom += Chaine_Saut & CStr(Cpt_SansAnnee) & My.Resources.Chaine_1_Pres_Fac
        End If
        If Cpt_SansAnnee > 1 Then
            SommeBottom += Chaine_Saut & CStr(Cpt_SansAnnee) & My.Resources.Chaine_plsr_Pres_Fac
        End If
        ' The gap is Cpt_Mp minus (Cpt_Maj + Cpt_Nouveau + Cpt_Marque): records with quantities
        ' that were neither updated nor inserted. With 10, 6, 1 and 0 the gap is 3, which takes
        ' the plural message; a gap of 1 takes the singular. A zero or negative gap adds nothing.
        If Cpt_Maj + Cpt_Nouveau + Cpt_Marque - Cpt_Mp < -1 Then
            SommeBottom += Chaine_Saut & CStr(Cpt_Mp - Cpt_Maj - Cpt_Nouveau - Cpt_Marque) & My.Resources.Chaine_Ttes_MP_demr
        End If
        If Cpt_Maj + Cpt_Nouveau + Cpt_Marque - Cpt_Mp = -1 Then
            SommeBottom += Chaine_Saut & CStr(Cpt_Mp - Cpt_Maj - Cpt_Nouveau - Cpt_Marque) & My.Resources.Chaine_Toute_MP_dmrr
        End If

        ' Lists the new identifiers one per line, after a singular or plural heading.
        If ComboBoxNouveaux.Items.Count <> 0 Then
            If ComboBoxNouveaux.Items.Count = 1 Then
                SommeBottom += My.Resources.Chaine_1_Pres_Alias
            End If
            If ComboBoxNouveaux.Items.Count > 1 Then
                SommeBottom += My.Resources.Chaine_plsr_Pres_Alias
            End If
            For Index As Integer = 0 To ComboBoxNouveaux.Items.Count - 1
                SommeBottom += ComboBoxNouveaux.Items(Index) + ControlChars.Lf
            Next Index
        End If

        ' The lists are cleared only after their contents were copied into SommeBottom.
        ProgressBarFTP.Value = 0 : ComboBoxNouveaux.Items.Clear() : ListBoxExport.Items.Clear()
        ' Headline: (updated + marker-inserted) out of Cpt_Mp, then the FAL and ACH insert counts,
        ' followed by SommeBottom.
        MsgBox((My.Resources.Chaine_ModifyExport & CStr(Cpt_Maj + Cpt_Nouveau + Cpt_Marque) & My.Resources.Chaine_Export_of & CStr(Cpt_Mp) & My.Resources.Chaine_Modif_13 & CStr(Cpt_Fal) & My.Resources.Chaine_Modif_13add & CStr(Cpt_Ach) & Chaine_Saut) + SommeBottom, MsgBoxStyle.Information, My.Resources.Chaine_Collection)
        BaseDeDonneesDejaPresente = My.Resources.Chaine_Export_Missing
        Charger_Liste_Areas() : MontreBaseDejaPresente()

' Every early exit after the buttons were disabled, and the normal end, reaches this point.
Fin:
        Me.Cursor = Cursors.Default
        Bouton_Recevoir.Enabled = True
        btnEnvoiFTP.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the state of the base after a reception in the information line of the sharing tab.
    ''' </summary>
    Private Sub MontreBaseDejaPresente()
        ' Before any reception the field is still Nothing, which a TextBox shows as empty text.
        TextBox_InfoPartage.Text = BaseDeDonneesDejaPresente
    End Sub

#End Region

End Class
