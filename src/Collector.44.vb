' Adds selected rows to a stock table, saves four text fields for one item, reports which lists
' hold a selection, opens a grid cell for editing, and exports query results into a copy of a
' template database that is then compacted. All database work goes through the shared BddTimbres
' connection and the RequeteBddTimbres command, and BddTimbres must be open when a method starts,
' because BeginTransaction is called on it directly. Each writing method ends its Using block or
' closes the connection, then creates and opens a new BddTimbres, so the rest of the form finds it
' open again. The export reads its query text from zp and hands the copied file to CompacterBase.
Imports Outil
Imports excel = Microsoft.Office.Interop.Excel
Imports ICSharpCode.SharpZipLib
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Collector
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Btn_Exporter_Click reads this query text: it takes up to 1024 characters starting where
    ''' Outil.Textes.ReqDebut first appears, and calls ToString on it, so it must not be Nothing at
    ''' export time.
    ''' </summary>
    Dim zp As String
    ''' <summary>
    ''' Is True only while AjouterAuStock selects the updated rows again, and False before and
    ''' after.
    ''' </summary>
    Dim joy As Boolean
    ''' <summary>
    ''' Btn_Modifier_Click sets this to False each time it gets past the selection check; joe is set
    ''' to False at its end.
    ''' </summary>
    Dim joey As Boolean
    Dim joe As Boolean

    ''' <summary>
    ''' Each selected row of Liste_Timbres is looked up in the stock by name. If no row is found, an
    ''' insert keyed by the row's id runs, followed by an update of counts and state. If a row is
    ''' found, Nb_Neuf and Nb_Oblit are added to the stored quantities. All rows share one
    ''' transaction. An exception skips Commit, closes the connection and shows the message.
    ''' </summary>
    Private Sub AjouterAuStock(ByVal Nb_Neuf As Integer, ByVal Nb_Oblit As Integer)
        Dim Num_Stock As Integer
        Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgTraitementEnCours
        Me.Cursor = Cursors.WaitCursor
        ' This is the last selected index, or -1 when nothing is selected; the arrays are then
        ' empty and both loops do not run.
        Dim Nb As Object = Liste_Timbres.SelectedItems.Count - 1
        Dim Id_Timbres(CInt(Nb)) As Object
        Dim Noms(Liste_Timbres.SelectedItems.Count - 1) As Object
        Dim Index(CInt(Nb)) As Integer
        ' A non-empty Choix_Pays selects both the key list and the query form used below; Table
        ' comes from zx unchanged.
        Dim Pays As String = Choix_Pays
        Dim Table As String = zx
        ' SelectedItems and SelectedIndices are copied in the same order, so Noms(i) and Index(i)
        ' refer to the same row. The Id lists must stay parallel to Liste_Timbres, because the same
        ' Index is used for both.
        Liste_Timbres.SelectedItems.CopyTo(Noms, 0)
        Liste_Timbres.SelectedIndices.CopyTo(Index, 0)
        For i As Integer = 0 To CInt(Nb)
            ' The id is taken from the key list at the same position as the selected row, so both
            ' key lists must stay in step with Liste_Timbres.
            If Pays <> Outil.Textes.Vide Then
                Id_Timbres(i) = ListBox_Clés_Timbres.Items(Index(i))
            Else
                Id_Timbres(i) = ListBox_Clés_Dispoliste.Items(Index(i))
            End If
        Next
        ' End Using disposes BddTimbres, which is why a new connection is created after the block.
        Using BddTimbres
            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction()
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                Dim Etat As String = Outil.Textes.Vide
                For k As Integer = 0 To CInt(Nb)
                    If Pays <> Outil.Textes.Vide Then
                        ' The query is built by concatenation; the country and the name pass
                        ' through GetStringSQL, while Table is inserted as it is.
                        RequeteBddTimbres.CommandText = Outil.Textes.ReqStockPays1 + GetStringSQL(Pays) + Outil.Textes.ReqStockPays2 + Table + Outil.Textes.ReqStockNom + GetStringSQL(CStr(Noms(k))) + Outil.Textes.FinCritere
                    Else
                        RequeteBddTimbres.CommandText = Outil.Textes.ReqStockCollec + Table + Outil.Textes.ReqStockNom + GetStringSQL(CStr(Noms(k))) + Outil.Textes.FinCritere
                    End If
                    Dim Lecteur As OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader()
                    Dim Trouve As Boolean = False
                    ' The result of Read is not checked; HasRows decides. Num_Stock keeps its
                    ' value from an earlier row when nothing is found, but it is only used when
                    ' Trouve is True.
                    Lecteur.Read()
                    If Lecteur.HasRows Then
                        Trouve = True
                        Num_Stock = CInt(Lecteur.GetValue(0))
                    End If
                    Lecteur.Close()
                    If Not Trouve Then
                        RequeteBddTimbres.CommandText = Outil.Textes.ReqInsertStock & CStr(Id_Timbres(k))
                        RequeteBddTimbres.ExecuteNonQuery()
                        Lecteur = RequeteBddTimbres.ExecuteReader()
                        Lecteur.Read()
                        Etat = Lecteur.GetValue(0).ToString()
                        ' Mid(Etat, 6, 1) overwrites the sixth character in place and raises an
                        ' error if the text is too short, so a state of five characters or fewer
                        ' is replaced by EtatDefaut first.
                        If Etat.Length <= 5 Then
                            Etat = Outil.Textes.EtatDefaut
                        End If
                        ' The Nb_Oblit test comes second, so when both arguments are 1 the
                        ' MarqueOblit mark wins. Any value other than 1 leaves the sixth character
                        ' as read.
                        If Nb_Neuf = 1 Then
                            Mid(Etat, 6, 1) = Outil.Textes.MarqueNeuf
                        End If
                        If Nb_Oblit = 1 Then
                            Mid(Etat, 6, 1) = Outil.Textes.MarqueOblit
                        End If
                        Lecteur.Close()
                        ' The first count is the sum of both arguments; for example, Nb_Neuf 2 and
                        ' Nb_Oblit 1 store 3 and 1.
                        RequeteBddTimbres.CommandText = Outil.Textes.ReqMajStock1 & CStr(Nb_Neuf + Nb_Oblit) & Outil.Textes.ReqMajStock2 & CStr(Nb_Oblit) & Outil.Textes.ReqMajStock3 & Etat & Outil.Textes.ReqMajStock4 & CStr(Id_Timbres(k))
                        RequeteBddTimbres.ExecuteNonQuery()
                    ElseIf Trouve Then
                        RequeteBddTimbres.CommandText = Outil.Textes.ReqLireStock & CStr(Num_Stock)
                        Dim Lecteur_Stock As OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader()
                        Lecteur_Stock.Read()
                        ' New totals are the stored values plus the arguments. Stored 4 and 1 with
                        ' a call of (0, 1) gives 5 and 2, and the mark becomes MarqueOblit. A
                        ' DBNull value makes this arithmetic throw, and the Catch handles it.
                        Dim Quantite As Object = Lecteur_Stock.GetValue(0) + Nb_Neuf + Nb_Oblit
                        Dim Quantite_Oblit As Object = Lecteur_Stock.GetValue(1) + Nb_Oblit
                        Etat = Lecteur_Stock.GetValue(2).ToString()
                        If Etat.Length <= 5 Then
                            Etat = Outil.Textes.EtatDefaut
                        End If
                        ' The mark follows the new total of the second kind: zero gives MarqueNeuf
                        ' and a positive total gives MarqueOblit. A negative total leaves the mark
                        ' unchanged.
                        If Quantite_Oblit = 0 Then
                            Mid(Etat, 6, 1) = Outil.Textes.MarqueNeuf
                        End If
                        If Quantite_Oblit > 0 Then
                            Mid(Etat, 6, 1) = Outil.Textes.MarqueOblit
                        End If
                        Lecteur_Stock.Close()
                        RequeteBddTimbres.CommandText = Outil.Textes.ReqMajQuantite1 & CStr(Quantite) & Outil.Textes.ReqMajQuantite2 & CStr(Quantite_Oblit) & Outil.Textes.ReqMajQuantite3 & Etat & Outil.Textes.ReqMajQuantite4 & CStr(Num_Stock)
                        RequeteBddTimbres.ExecuteNonQuery()
                    End If
                Next
                ConnectBddTimbres.Commit()
                BddTimbres.Close()
            Catch ex As Exception
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End Using
        ' Code that runs afterwards, including the handlers called below, relies on BddTimbres
        ' being open again.
        BddTimbres = New System.Data.OleDb.OleDbConnection(Outil.Textes.ConnexionBdd)
        BddTimbres.Open()
        ' The choice list is refreshed only while the doubles mode is missing from Liste_Lots_Thèmes.
        If Liste_Lots_Thèmes.Items.IndexOf(Outil.Textes.ModeDoubles) = -1 Then
            Chargement_Choix()
        End If
        ' These handlers get Nothing as sender and arguments, so they must not depend on either.
        Pays_SelectedIndexChanged(Nothing, Nothing)
        Reference_SelectedIndexChanged(Nothing, Nothing)
        joy = True
        ' Rows are found again by id rather than by the saved Index, because the reload above may
        ' move rows. An id missing from ListBox_Clés_Timbres gives -1, and assigning -1 clears the
        ' selection.
        For j As Integer = CInt(Nb) To 0 Step -1
            Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(Id_Timbres(j))
        Next
        joy = False
        ' The thumbnail handler runs once, after the selection has settled and joy is False again.
        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes album, two number fields and theme for one item in a transaction, then reloads the
    ''' album value list, adds a new theme to ComboBox_Thème, rebuilds ComboBox_Album from the
    ''' values, and passes the executed statement to Actualise_Grille when the write succeeded.
    ''' </summary>
    Private Sub Btn_Modifier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Bouton_Appliquer.Click
        Dim i As Object
        Dim Info1 As String = ComboBox_Album.Text.Replace(Outil.Textes.MarqueurInfo, Outil.Textes.Vide)
        Dim Info2 As String = TextBox_Numero2.Text
        Dim Info3 As String = ComboBox_Numero3.Text
        Dim Remarque As String = ComboBox_Thème.Text.Replace(Outil.Textes.MarqueurRemarque, Outil.Textes.Vide)
        Dim Index As Integer = Liste_Timbres.SelectedIndex
        ' With no row selected, the method stops before any field, flag or database change.
        If Index = -1 Then
            Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgAucuneSelection
            Exit Sub
        End If
        joey = False
        ' The id is read from Liste_Timbres first, so a selection there is required even when the
        ' missing or doubles mode then takes the id from its own list.
        Dim Id_Timbre As Object = ListBox_Clés_Timbres.Items(Index)
        ' In these two modes the id comes from the mode's own list. That list must also have a
        ' selection, because Items(-1) raises an exception here, outside any Try.
        If Label_Collec_Manco_Dispo.Text = Outil.Textes.ModeManquants Then
            Index = ListBox_Mancoliste.SelectedIndex
            Id_Timbre = ListBox_Clés_Mancoliste.Items(Index)
        End If
        If Label_Collec_Manco_Dispo.Text = Outil.Textes.ModeDoubles Then
            Index = ListBox_Dispoliste.SelectedIndex
            Id_Timbre = ListBox_Clés_Dispoliste.Items(Index)
        End If
        ' Fields 10, 11, 17 and 18 of the shared Champ array are trimmed and passed through
        ' GetStringSQL. Marqueur is removed from the three info fields but not from Remarque.
        Champ(10) = GetStringSQL(Trim(Info1.Replace(Outil.Textes.Marqueur, Outil.Textes.Vide)))
        Champ(11) = GetStringSQL(Trim(Remarque))
        Champ(17) = GetStringSQL(Trim(Info2.Replace(Outil.Textes.Marqueur, Outil.Textes.Vide)))
        Champ(18) = GetStringSQL(Trim(Info3.Replace(Outil.Textes.Marqueur, Outil.Textes.Vide)))
        ' Erreur is set to 1 only in the Catch and decides whether the history is updated.
        Erreur = 0
        Using BddTimbres
            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction()
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                ' Str gives a non-negative number a leading space; for example, 42 becomes " 42"
                ' in the statement.
                RequeteBddTimbres.CommandText = Outil.Textes.ReqMajInfos1 & Champ(10) & Outil.Textes.ReqMajInfos2 & Champ(11) & Outil.Textes.ReqMajInfos3 & Champ(17) & Outil.Textes.ReqMajInfos4 & Champ(18) & Outil.Textes.ReqMajInfos5 & Str(Id_Timbre)
                RequeteBddTimbres.ExecuteNonQuery()
                ConnectBddTimbres.Commit()
                BddTimbres.Close()
            Catch ex As Exception
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Erreur = 1
            End Try
        End Using
        BddTimbres = New System.Data.OleDb.OleDbConnection(Outil.Textes.ConnexionBdd)
        BddTimbres.Open()
        ' The value list is reloaded only when the album's country matches the selected country or
        ' lot. Or evaluates both comparisons.
        If ListBox_PaysAlbum.SelectedItem = Liste_Pays.SelectedItem Or ListBox_PaysAlbum.SelectedItem = Liste_Lots_Thèmes.SelectedItem Then
            ' The previous value is kept before Clear so that it can be selected again after the
            ' reload.
            Dim Valeur As String = CStr(ListBox_AnnéesAlbum.SelectedItem)
            ListBox_PagesAlbum.ClearSelected()
            ListBox_AnnéesAlbum.Items.Clear()
            Dim Commande As OleDb.OleDbCommand = BddTimbres.CreateCommand()
            ' If both lists have a selection, the Liste_Lots_Thèmes query replaces the first one.
            If Liste_Pays.SelectedIndex <> -1 Then
                Commande.CommandText = Outil.Textes.ReqValeurs1A + GetStringSQL(CStr(Liste_Pays.SelectedItem)) + Outil.Textes.ReqValeurs1B + GetStringSQL(Outil.Textes.MarqueurInfo) + Outil.Textes.ReqValeursFin
            End If
            If Liste_Lots_Thèmes.SelectedIndex <> -1 Then
                Commande.CommandText = Outil.Textes.ReqValeurs2A + GetStringSQL(CStr(Liste_Lots_Thèmes.SelectedItem)) + Outil.Textes.ReqValeurs2B + GetStringSQL(Outil.Textes.MarqueurInfo) + Outil.Textes.ReqValeursFin
            End If
            ' At least one of the two lists must have a selection; otherwise the command text is
            ' empty and ExecuteReader raises an exception, outside any Try.
            Dim Lecteur As OleDb.OleDbDataReader = Commande.ExecuteReader()
            While Lecteur.Read()
                If Not IsDBNull(Lecteur.GetValue(0)) Then
                    ListBox_AnnéesAlbum.Items.Add(FormaterTexte(Lecteur.GetString(0).ToString().Replace(Outil.Textes.Marqueur, Outil.Textes.Vide)))
                End If
            End While
            Lecteur.Close()
            Cbo_Tri.SelectedIndex = 0
            ' A single value is selected at once. With no values, a blank page is shown and the
            ' preview label is cleared. Otherwise the earlier value is selected again if it is
            ' still in the list.
            If ListBox_AnnéesAlbum.Items.Count = 1 Then
                ListBox_AnnéesAlbum.SelectedIndex = 0
            ElseIf ListBox_AnnéesAlbum.Items.Count = 0 Then
                WebBrowser_Pages.Navigate(New Uri(Outil.Textes.PageVide))
                Lbl_Apercu.Text = Outil.Textes.Vide
            Else
                ListBox_AnnéesAlbum.SelectedItem = Valeur
            End If
        End If
        ' A non-empty theme is added only when it is not in the list yet, so saving the same theme
        ' twice adds it once.
        If ComboBox_Thème.Items.IndexOf(Remarque) = -1 And Remarque <> Outil.Textes.Vide Then
            ComboBox_Thème.Items.Add(Remarque)
        End If
        ' ComboBox_Album mirrors ListBox_AnnéesAlbum. If the reload above was skipped, it receives
        ' the values already in the list.
        ComboBox_Album.Items.Clear()
        For i = 0 To ListBox_AnnéesAlbum.Items.Count - 1
            ComboBox_Album.Items.Add(Trim(CStr(ListBox_AnnéesAlbum.Items(CInt(i)))))
        Next
        ' RequeteBddTimbres still holds the update statement here, because the value list was
        ' reloaded through a separate command. The history therefore records the statement that
        ' was run, and only once the base has taken it.
        If Erreur <> 1 Then Me.Actualise_Grille(Id_Timbre, RequeteBddTimbres.CommandText, CStr(CallByName(sender, Outil.Textes.NomPropriete, CallType.Get)), 0, 0)
        joe = False
        MajEtatBoutons()
    End Sub

    ''' <summary>
    ''' Catal_Collec 0 checks Liste_Timbres and 1 checks Lst_Catalogue. Only the first two checks stop
    ''' early; the later messages overwrite MsgVerif3.
    ''' </summary>
    Private Sub VerifierSelection(ByVal sender As Object, ByVal e As EventArgs)
        ' A Catal_Collec value other than 0 or 1 passes both early checks.
        If Catal_Collec = 0 And Liste_Timbres2.SelectedIndex = -1 And Liste_Timbres.SelectedIndex = -1 Then
            Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgVerif1
            Exit Sub
        End If
        If Catal_Collec = 1 And Liste_Timbres2.SelectedIndex = -1 And Lst_Catalogue.SelectedIndex = -1 Then
            Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgVerif2
            Exit Sub
        End If
        ' Not applies to the whole comparison, so each side means that the list has a selection.
        ' For example, with Catal_Collec 0, Liste_Timbres empty, and both Lst_Catalogue and
        ' Liste_Timbres2 selected, MsgVerif3 is shown and then replaced by MsgVerif4.
        If Not Liste_Timbres.SelectedIndex = -1 Or Not Lst_Catalogue.SelectedIndex = -1 Then
            Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgVerif3
        End If
        If Catal_Collec = 0 And Liste_Timbres.SelectedIndex = -1 And Not Liste_Timbres2.SelectedIndex = -1 Then
            Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgVerif4
        End If
        If Catal_Collec = 1 And Lst_Catalogue.SelectedIndex = -1 And Not Liste_Timbres2.SelectedIndex = -1 Then
            Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgVerif4
        End If
    End Sub

    ''' <summary>
    ''' Opens column 7 of the current row for editing by sending two key strings taken from
    ''' Outil.Textes; the grid must have at least eight columns.
    ''' </summary>
    Private Sub Dgv_EditerCellule(ByVal sender As Object, ByVal e As EventArgs) Handles ModifierLePrixDAchatUnitaireToolStripMenuItem.Click
        If DataGrid_Listes.SelectedCells.Count <> 0 Then
            ' Column 7 of the current row becomes the current cell before the keys are sent, so the
            ' keys edit that cell. SendKeys goes to the focused control, so the grid must have focus.
            DataGrid_Listes.CurrentCell = DataGrid_Listes.Item(7, DataGrid_Listes.CurrentCell.RowIndex)
            SendKeys.Send(Outil.Textes.ToucheEdition1)
            SendKeys.Send(Outil.Textes.ToucheEdition2)
        End If
    End Sub

    ''' <summary>
    ''' Builds a suggested file name, asks for the target path, closes the main connection, copies
    ''' the template file zf to that path, fills a table named after the file from the query in zp,
    ''' drops columns as the user chooses, compacts the file, and opens a new main connection.
    ''' </summary>
    Private Sub Btn_Exporter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Bouton_Exportmdb.Click
        ' An empty ListBox_Pays_Lots makes the button do nothing, and the main connection stays
        ' open.
        If ListBox_Pays_Lots.Items.Count <> 0 Then
            Dim Nom As Object = ListBox_Pays_Lots.SelectedItem
            If IsNothing(Nom) Then
                Nom = Outil.Textes.NomParDefaut
            End If
            ' Typed text, when the box is enabled and not empty, takes precedence over the
            ' selected lot, which takes precedence over NomParDefaut.
            If ComboBox_Texte_Saisi.Enabled And ComboBox_Texte_Saisi.Text <> Outil.Textes.Vide Then
                Nom = ComboBox_Texte_Saisi.Text
            End If
            SaveFileDialog1.InitialDirectory = Dossier_Appli & Outil.Textes.DossierExport
            Dim Fichier As String
            ' ComboBox_Filtrer_Exporter_MC must have a selected item; otherwise ToString is called
            ' on Nothing.
            Dim Type_Export As Object = ComboBox_Filtrer_Exporter_MC.SelectedItem.ToString().Replace(Outil.Textes.MarqueurType, Outil.Textes.Vide)
            ' The suggested name is the cleaned lot name, the export type and today's short date
            ' with its separators replaced, joined by Separateur and followed by ExtFichier.
            Fichier = Trim(Nom.ToString().Replace(Outil.Textes.Marqueur, Outil.Textes.Vide).Replace(Outil.Textes.CarInterdit1, Outil.Textes.Separateur).Replace(Outil.Textes.CarInterdit2, Outil.Textes.Vide).Replace(Outil.Textes.CarInterdit3, Outil.Textes.Vide) + Outil.Textes.Separateur + Type_Export + Outil.Textes.Separateur + FormatDateTime(Today, DateFormat.ShortDate).Replace(Outil.Textes.SepDate, Outil.Textes.Separateur) + Outil.Textes.ExtFichier)
            Fichier = Fichier.Replace(Outil.Textes.CarInterdit4, Outil.Textes.Separateur)
            SaveFileDialog1.FileName = Fichier
            SaveFileDialog1.Filter = Outil.Textes.FiltreExport
            SaveFileDialog1.Title = Outil.Textes.TitreExport
            ' A cancelled dialog or an empty name exits before the connection is closed.
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                Me.Refresh()
                Exit Sub
            End If
            If SaveFileDialog1.FileName = Outil.Textes.Vide Then
                Me.Refresh()
                Exit Sub
            End If
            ' The last four characters, in upper case, are compared with ExtFichierMaj; if they do
            ' not match, ExtAutre is removed and ExtFichier is appended.
            If Strings.Right(SaveFileDialog1.FileName, 4).ToUpper() <> Outil.Textes.ExtFichierMaj Then
                SaveFileDialog1.FileName = SaveFileDialog1.FileName.ToString().Replace(Outil.Textes.ExtAutre, Outil.Textes.Vide)
                SaveFileDialog1.FileName &= Outil.Textes.ExtFichier
            End If
            ' The main connection is closed before the file work. It is reopened after the Try, so
            ' this happens on both success and failure.
            BddTimbres.Close()
            BddTimbres.Dispose()
            Try
                ' Dossier keeps the final folder separator, because the Mid length equals its
                ' position. A path with no separator gives an empty Dossier and the whole name as
                ' Fichier.
                Dim Dossier As Object = Mid(SaveFileDialog1.FileName, 1, InStrRev(SaveFileDialog1.FileName, Outil.Textes.SepDossier))
                Fichier = Mid(SaveFileDialog1.FileName, InStrRev(SaveFileDialog1.FileName, Outil.Textes.SepDossier) + 1, Len(SaveFileDialog1.FileName))
                Fichier = Fichier.Replace(Outil.Textes.ExtFichier, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.ExtFichierMaj, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.ExtAutre, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.Marqueur, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit5, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit6, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit7, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit8, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit1, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit9, Outil.Textes.Separateur)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit10, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.FinCritere, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit2, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit3, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit11, Outil.Textes.Vide)
                Fichier = Fichier.Replace(Outil.Textes.CarInterdit12, Outil.Textes.Vide)
                Dim Nom_Fichier As Object = Trim(Fichier) & Outil.Textes.ExtFichier
                ' The table takes the cleaned file name without its extension, so the table name
                ' and the file name match.
                Dim Nom_Table As Object = Nom_Fichier.ToString().Replace(Outil.Textes.ExtFichier, Outil.Textes.Vide)
                Me.Refresh()
                File.Copy(zf, CStr(Dossier + Nom_Fichier), True)
                BddExport = New System.Data.OleDb.OleDbConnection(CStr(Outil.Textes.ConnexionExport + Dossier + Nom_Fichier))
                BddExport.Open()
                Dim Commande As OleDb.OleDbCommand = BddExport.CreateCommand()
                Dim Requete As Object = zp.ToString()
                ' List entry 39 changes the criterion according to the lot's position. With
                ' TextBox_Nb_Pays at "12", index 5 uses ReqCritereA and index 12 uses ReqCritereB.
                ' Val returns 0 for text that is not a number, which sends every lot to
                ' ReqCritereB. Both replacements start from zp.
                If ListBox_Recherches.SelectedIndex = 39 And ListBox_Pays_Lots.SelectedIndex < Val(TextBox_Nb_Pays.Text) Then
                    Requete = zp.Replace(Outil.Textes.ReqCritere, Outil.Textes.ReqCritereA)
                End If
                If ListBox_Recherches.SelectedIndex = 39 And ListBox_Pays_Lots.SelectedIndex >= Val(TextBox_Nb_Pays.Text) Then
                    Requete = zp.Replace(Outil.Textes.ReqCritere, Outil.Textes.ReqCritereB)
                End If
                ' InStr is one-based and returns 0 when ReqDebut is missing; Mid then raises an
                ' exception, and the outer Catch shows MsgErreurExport.
                Dim Position As Object = InStr(1, CStr(Requete), Outil.Textes.ReqDebut)
                Requete = Mid(CStr(Requete), CInt(Position), 1024)
                Commande.CommandText = Outil.Textes.ReqExport1 + Nom_Table + Outil.Textes.ReqExport2 + Requete
                Commande.ExecuteNonQuery()
                Dim Reponse As MsgBoxResult
                ' Errors in these three statements are ignored, so the column questions still
                ' follow.
                Try
                    ' The view over Timbres goes first: a copy keeping a view of a dropped table
                    ' refuses the column drops below.
                    Commande.CommandText = Outil.Textes.ReqExportSuite0
                    Commande.ExecuteNonQuery()
                    Commande.CommandText = Outil.Textes.ReqExportSuite1
                    Commande.ExecuteNonQuery()
                    Commande.CommandText = Outil.Textes.ReqExportSuite2
                    Commande.ExecuteNonQuery()
                Catch ex As Exception
                End Try
                ' Answering No drops the columns given by ReqColonne1 and ReqColonne2.
                Reponse = MsgBox(Outil.Textes.MsgGarderColonnes1, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Outil.Textes.TitreGarderColonnes1)
                If Reponse = MsgBoxResult.No Then
                    Commande.CommandText = Outil.Textes.ReqSupprColonne + Nom_Table + Outil.Textes.ReqColonne1
                    Commande.ExecuteNonQuery()
                    Commande.CommandText = Outil.Textes.ReqSupprColonne + Nom_Table + Outil.Textes.ReqColonne2
                    Commande.ExecuteNonQuery()
                End If
                ' The reset to No means that, for any filter other than index 0, the second pair
                ' of columns is dropped without a question.
                Reponse = MsgBoxResult.No
                If ComboBox_Filtrer_Exporter_MC.SelectedIndex = 0 Then
                    Reponse = MsgBox(Outil.Textes.MsgGarderColonnes2, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Outil.Textes.TitreGarderColonnes2)
                End If
                If Reponse = MsgBoxResult.No Then
                    Commande.CommandText = Outil.Textes.ReqSupprColonne + Nom_Table + Outil.Textes.ReqColonne3
                    Commande.ExecuteNonQuery()
                    Commande.CommandText = Outil.Textes.ReqSupprColonne2 + Nom_Table + Outil.Textes.ReqColonne4
                    Commande.ExecuteNonQuery()
                End If
                ' The export connection is closed first, because compacting needs the file free.
                BddExport.Close()
                BddExport.Dispose()
                CompacterBase(CStr(Dossier + Nom_Fichier))
                If File.Exists(Dossier_Appli & Outil.Textes.FichierTemp) Then
                    File.Delete(Dossier_Appli & Outil.Textes.FichierTemp)
                End If
            Catch ex As Exception
                MsgBox(Outil.Textes.MsgErreurExport, MsgBoxStyle.Exclamation, Outil.Textes.TitreErreurExport)
            End Try
            BddTimbres = New System.Data.OleDb.OleDbConnection(Outil.Textes.ConnexionBdd)
            BddTimbres.Open()
        End If
    End Sub

    ''' <summary>
    ''' Compacts the database at Chemin into FichierTemp in Dossier_Appli, deletes Chemin and copies
    ''' the compacted file back to it. It leaves BddTimbres closed, so the caller must reopen it.
    ''' Any exception is ignored and the steps already done remain, so a failure after
    ''' File.Delete(Chemin) leaves no file at Chemin.
    ''' </summary>
    Private Sub CompacterBase(ByVal Chemin As String)
        Try
            BddTimbres.Close()
            BddTimbres.Dispose()
            ' An old temporary file is removed first, because DAO's CompactDatabase fails when its
            ' destination already exists.
            If File.Exists(Dossier_Appli & Outil.Textes.FichierTemp) Then
                File.Delete(Dossier_Appli & Outil.Textes.FichierTemp)
            End If
            Me.Refresh()
            Dim Moteur As New DAO.DBEngine
            Moteur.CompactDatabase(Chemin, Dossier_Appli & Outil.Textes.FichierTemp)
            File.Delete(Chemin)
            File.Copy(Dossier_Appli & Outil.Textes.FichierTemp, Chemin, True)
            Me.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A value of the page list as shown: the text without its surrounding spaces.
    ''' </summary>
    Private Function FormaterTexte(ByVal Texte As String) As String
        Return Trim(Texte)
    End Function

    ''' <summary>
    ''' Button states after the info fields are saved. No file defines it or shows which buttons it
    ''' sets, so it does nothing.
    ''' </summary>
    Private Sub MajEtatBoutons()
    End Sub


End Class
