Imports Collector.Travaux
Imports Collector.Developpement
Imports Collector.Declarations
Imports System.Environment
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.IO.Path
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports ICSharpCode.SharpZipLib

Partial Public Class Collector
    Inherits Form

    Private Elements_Chargés As Boolean
    Private Recherche_Modifiée As Boolean
    Private Evènement_Automatique As Boolean
    Private Emplacement_FTP As Object

    Private Changement_Ignoré As Object
    Private Type_Recherche_Retenu As Integer

    ''' <summary>
    ''' Keeps the search tab's country and lot list in step with the catalogue's lists, which the
    ''' start fills: it is read again (countries, then lots) when they hold an entry it lacks. Runs
    ''' when the search tab is shown, as TabPageAlbums_Enter does for the albums list, and when the
    ''' record's country changes. Wired to the tab change rather than TabPageRecherches.Enter: Mono
    ''' raises a TabPage's Enter again whenever the focus moves between two controls of the page.
    ''' </summary>
    Private Sub ComboBoxPays_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_Pays.SelectedIndexChanged, Onglets.SelectedIndexChanged

        Dim TimbreTrouvé As Boolean
        Dim IndexTrouvé As Integer

        If sender Is Onglets AndAlso Onglets.SelectedTab IsNot TabPageRecherches Then Exit Sub

        Cursor = Cursors.Default

        ' Step through tab 1 before tab 2 so that two selection changes occur; assigning 2
        ' directly would skip tab 1.
        If Liste_Pays.Items.Count = 0 And Liste_Lots_Thèmes.Items.Count = 0 Then
            Onglets.SelectedIndex = 1
            Onglets.SelectedIndex = 2
        End If

        ' Any country or series shown on the stamps tab but absent from ListBox_Pays_Lots routes
        ' this event to the reload branch below.
        For Each Item In Liste_Pays.Items
            If ListBox_Pays_Lots.Items.IndexOf(Item) = -1 Then
                Elements_Chargés = True
                Exit For
            End If
        Next

        For Each Item In Liste_Lots_Thèmes.Items
            If ListBox_Pays_Lots.Items.IndexOf(Item) = -1 Then
                Elements_Chargés = True
                Exit For
            End If
        Next

        If 뀭뀧 < 0 Then
            Onglets.SelectedIndex = 0
            Exit Sub
        End If

        ' One set of Changement_Ignoré swallows exactly one change event, since it is reset before
        ' leaving; a Nothing value converts to False and skips nothing.
        If Changement_Ignoré Then
            Changement_Ignoré = False
            Exit Sub
        End If

        If Elements_Chargés = True Then
            Evènement_Automatique = True
        End If

        'Retenir le type de recherche si on ne change pas de pages
        If Type_Recherche_Retenu <> 9 And Type_Recherche_Retenu <> 10 Then
            ' Values 9 and 10 are kept as they are; any other value is replaced by the current
            ' ListBox_Recherches index, which the reload assigns back to ListBox_Recherches.
            Type_Recherche_Retenu = ListBox_Recherches.SelectedIndex
        End If

        'Retenir le pays actuellement sélectionné
        Dim Pays_Retenu = ListBox_Pays_Lots.SelectedItem

        If Not Evènement_Automatique Then

            ' The retained country is the one chosen in ComboBox_Pays.
            If ComboBox_Pays.SelectedIndex <> -1 Then
                Pays_Retenu = ComboBox_Pays.Items(ComboBox_Pays.SelectedIndex)
            End If

            'Vérifier que le pays retenu est toujours disponible dans la liste
            IndexTrouvé = -1

            ' Compared as texts, here and below: the grid's first column holds the stamps' keys, the
            ' retained entry a country or lot name (or -1), the years list numbers.
            For IndexItem = 0 To DataGrid_Listes.Rows.Count - 1
                If CStr(DataGrid_Listes(0, IndexItem).Value) = CStr(Pays_Retenu) Then
                    TimbreTrouvé = True
                    IndexTrouvé = IndexItem
                    Exit For
                End If
            Next

            If TimbreTrouvé Then
                'Le timbre sélectionné précédemment est toujours affiché, le sélectionner en gras
                DataGrid_Listes.Rows(0).Selected = False
                DataGrid_Listes.Rows(0).DefaultCellStyle.Font = New Font(DataGrid_Listes.Font, FontStyle.Regular)
                DataGrid_Listes.Rows(IndexTrouvé).DefaultCellStyle.Font = New Font(DataGrid_Listes.Font, FontStyle.Bold)

                ' A match in a hidden row keeps the bold font but is not selected, and the handler
                ' ends without reloading.
                If DataGrid_Listes.Rows(IndexTrouvé).Visible Then
                    ' Cell 5 is selected before the row, so the grid must have at least six
                    ' columns.
                    DataGrid_Listes.Rows(IndexTrouvé).Cells(5).Selected = True
                    DataGrid_Listes.Rows(IndexTrouvé).Selected = True
                    Exit Sub
                End If

            Else
                'Le pays retenu n'est pas disponible dans les résultats, laisser sélectionnée la dernière sélection
                If DataGrid_Listes.SelectedCells.Count > 0 Then
                    IndexTrouvé = DataGrid_Listes.SelectedCells(0).RowIndex

                    DataGrid_Listes.Rows(IndexTrouvé).DefaultCellStyle.Font = New Font(DataGrid_Listes.Font, FontStyle.Bold)
                    DataGrid_Listes.Rows(IndexTrouvé).Selected = True
                    DataGrid_Listes.Rows(IndexTrouvé).Selected = True
                    Exit Sub
                End If
            End If

        Else
            'Redéfinir le pays retenu, soit avec le pays sélectionné, soit avec la série sélectionnée, soit avec la première série
            'Redéfinir le pays à celui qui est sélectionné dans la liste des pays, sinon celui sélectionné dans la liste des séries
            'Sinon, redéfinir avec le premier pays de la liste des pays ou de la liste des séries

            If ComboBox_Pays.SelectedIndex <> -1 Then
                Pays_Retenu = ComboBox_Pays.Items(ComboBox_Pays.SelectedIndex)

            ElseIf ListBox_Années.SelectedIndex <> 0 Then
                ' Equal country and series choices mean the chosen entry is a series; the first
                ' album entry is then used, so ListBox_Pays_Lots must not be empty here.
                If CStr(ListBox_Pays_Lots.SelectedItem) = CStr(ListBox_Années.SelectedItem) And ListBox_Pays_Lots.SelectedItem <> Nothing Then
                    'Pays sélectionné est une série, ne pas sélectionner de pays
                    Pays_Retenu = ListBox_Pays_Lots.Items(0)
                Else
                    If DataGrid_Listes.Rows.Count <> 0 Then
                        Pays_Retenu = DataGrid_Listes(0, 0).Value
                    Else
                        ' -1 marks that no country is retained.
                        Pays_Retenu = -1
                    End If
                End If
            Else
                Pays_Retenu = -1
            End If

            'Vérifier que le pays retenu est toujours disponible dans la liste
            IndexTrouvé = -1

            For IndexItem = 0 To DataGrid_Listes.Rows.Count - 1
                If CStr(DataGrid_Listes(0, IndexItem).Value) = CStr(Pays_Retenu) Then
                    TimbreTrouvé = True
                    IndexTrouvé = IndexItem
                    ' Setting the counter to its last value ends the loop after this pass, so the
                    ' first matching row wins, as with Exit For in the other branch.
                    IndexItem = DataGrid_Listes.Rows.Count - 1
                End If
            Next

            If Not TimbreTrouvé And DataGrid_Listes.Rows.Count <> 0 And Not Evènement_Automatique Then
                'Sauvegarder les valeurs
                Evènement_Automatique = False
                Recherche_Modifiée = True
                Exit Sub
            End If

            ' Clear the grid and disable the option groups before reloading; this method never
            ' enables them again.
            DataGrid_Listes.Rows.Clear()
            GroupBoxFormat.Enabled = False
            GroupBoxTypeAlbum.Enabled = False
            GroupBoxContenu.Enabled = False
            GroupBoxLettre.Enabled = False
            GroupBoxAnnée.Enabled = False

            ' Series choices are cleared only when nothing is selected in ListBox_Pays_Lots.
            If ListBox_Pays_Lots.SelectedItems.Count = 0 Then
                ListBox_Années.Items.Clear()
            End If

            Dim Commande_SQL = BddTimbres.CreateCommand()
            Commande_SQL.CommandText = ConstruireSQL()
            Dim Rs_BddTimbres = Commande_SQL.ExecuteReader

            ' Capture the selection before Items.Clear below, which drops it; after the reload it
            ' is restored only if the same text is listed again.
            Dim PaysSélectionné As String = ListBox_Pays_Lots.SelectedItem
            Dim NouvelleSéries As Object

            ListBox_Pays_Lots.Items.Clear()

            Do While Rs_BddTimbres.Read

                If Not IsDBNull(Rs_BddTimbres.GetValue(0)) Then
                    ' NULL names are skipped; duplicate rows are kept in this list, unlike the
                    ' albums tab reload.
                    ListBox_Pays_Lots.Items.Add(Rs_BddTimbres.GetString(0))
                End If
            Loop

            Rs_BddTimbres.Close()

            'Ajouter les séries
            NouvelleSéries = Liste_Lots_Thèmes.Items.Count
            If NouvelleSéries <> 0 Then
                For Index_Item As Integer = 0 To NouvelleSéries - 1
                    ListBox_Pays_Lots.Items.Add(Liste_Lots_Thèmes.Items(Index_Item))
                Next
            End If

            ' Three countries plus two series give 5 items and the plural suffix; one item takes
            ' the singular suffix, none the not-found text.
            If ListBox_Pays_Lots.Items.Count = 1 Then
                LabelPays_Trouvés.Text = ListBox_Pays_Lots.Items.Count.ToString & DicoRM.GetString("_pays_trouvé")
            ElseIf ListBox_Pays_Lots.Items.Count > 1 Then
                LabelPays_Trouvés.Text = ListBox_Pays_Lots.Items.Count.ToString & DicoRM.GetString("_pays_trouvé_p")
            Else
                LabelPays_Trouvés.Text = DicoRM.GetString("Aucun_Pays_Trouvé")
            End If

            ' Prefer the earlier selection when the reloaded list still holds it, otherwise fall
            ' back to the stored country and lot choices.
            If Not IsNothing(PaysSélectionné) Then
                If ListBox_Pays_Lots.Items.IndexOf(PaysSélectionné) <> -1 Then
                    ListBox_Pays_Lots.SelectedItem = PaysSélectionné
                Else
                    If Not Choix_Pays = DicoRM.GetString("Choix") Then ListBox_Pays_Lots.SelectedIndex = ListBox_Pays_Lots.Items.IndexOf(Choix_Pays)
                    If Not Choix_Lot = DicoRM.GetString("Choix") Then ListBox_Pays_Lots.SelectedIndex = ListBox_Pays_Lots.Items.IndexOf(Choix_Lot)
                End If
            Else
                ' Choix_Lot is applied after Choix_Pays, so it wins when both are set; a value not
                ' in the list gives IndexOf -1, which clears the selection.
                If Not Choix_Pays = DicoRM.GetString("Choix") Then ListBox_Pays_Lots.SelectedIndex = ListBox_Pays_Lots.Items.IndexOf(Choix_Pays)
                If Not Choix_Lot = DicoRM.GetString("Choix") Then ListBox_Pays_Lots.SelectedIndex = ListBox_Pays_Lots.Items.IndexOf(Choix_Lot)
            End If

            If ListBox_Pays_Lots.Items.Count = 0 Then
                ListBox_Années.Items.Clear()

                GroupBoxTypeAlbum.Enabled = False
                GroupBoxContenu.Enabled = False
                GroupBoxLettre.Enabled = False
                GroupBoxAnnée.Enabled = False
                ListBox_Recherches.ClearSelected()
            End If

            'Restaurer le type de recherche
            ListBox_Recherches.SelectedIndex = Type_Recherche_Retenu
            ' ListBox_Recherches.SelectedIndex has just been set from Type_Recherche_Retenu, which must be
            ' a valid index for that list. Any exception from re-selecting the found row is
            ' discarded so the flag reset below always runs.
            Try
                If TimbreTrouvé Then
                    DataGrid_Listes.Rows(0).Selected = False
                    DataGrid_Listes.Rows(0).DefaultCellStyle.Font = New Font(DataGrid_Listes.Font, FontStyle.Regular)
                    DataGrid_Listes.Rows(IndexTrouvé).DefaultCellStyle.Font = New Font(DataGrid_Listes.Font, FontStyle.Bold)

                    DataGrid_Listes.Rows(IndexTrouvé).Cells(5).Selected = True
                    DataGrid_Listes.Rows(IndexTrouvé).Selected = True
                End If
            Catch ex As Exception
            End Try

            'Chargement terminé
            TimbreTrouvé = False
            ' Clearing the flags ends the reload; the next change takes the manual path unless new
            ' entries appear on the stamps tab.
            Evènement_Automatique = False
            ListBox_Années.Focus()
            Elements_Chargés = False
        End If

    End Sub

    ''' <summary>
    ''' Empties the album country, year and binder combos and points all four previews at the
    ''' resource address; ComboBoxAlbum_Série is left as is. The emptied lists are reloaded at the
    ''' next entry in the albums tab.
    ''' </summary>
    Private Sub Actualiser_Locale_Albums()
        Recherche_Modifiée = True
        ListBox_PaysAlbum.Items.Clear()
        ListBox_AnnéesAlbum.Items.Clear()
        ListBox_AnnéesAlbum.Items.Clear()
        WebBrowser_Pages.Navigate(New Uri(DicoRM.GetString("Adresse_Navigation")))
        WebBrowser_Photos.Navigate(New Uri(DicoRM.GetString("Adresse_Navigation")))
        WebBrowser_Aperçu.Navigate(New Uri(DicoRM.GetString("Adresse_Navigation")))
        WebBrowser_Diaporama.Navigate(New Uri(DicoRM.GetString("Adresse_Navigation")))
        ComboBoxAlbum_Type.Text = DicoRM.GetString("Choix")
    End Sub

    Sub TabPageAlbums_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPageAlbums.Enter

        Dim Timbres_Album_Disponibles As Boolean
        Dim Timbre As Object

        ' A negative 뀭뀧 sends the view back to tab 0, a disabled grid to tab 2.
        If 뀭뀧 < 0 Then
            Onglets.SelectedIndex = 0
            Exit Sub
        End If

        If DataGrid_Listes.Enabled = False Then
            Onglets.SelectedIndex = 2
            Exit Sub
        End If

        'Sauvegarder
        Dim Album_Pays = ListBox_PaysAlbum.SelectedItem
        Dim Album_Annee = ListBox_AnnéesAlbum.SelectedItem
        Dim Album_Classeur = ListBox_AnnéesAlbum.SelectedItem

        ' Replace missing selections by the placeholder text so the comparisons below test a
        ' string rather than Nothing.
        If IsNothing(Album_Pays) Then
            Album_Pays = DicoRM.GetString("Choix")
        End If
        If IsNothing(Album_Annee) Then
            Album_Annee = DicoRM.GetString("Choix")
        End If
        If IsNothing(Album_Classeur) Then
            Album_Classeur = DicoRM.GetString("Choix")
        End If

        'Vérifier qu'au moins 1 timbre est disponible
        Timbres_Album_Disponibles = False

        ' With no countries and no series there is nothing to show: reset the album controls and
        ' disable cell deletion.
        If Liste_Pays.Items.Count = 0 And Liste_Lots_Thèmes.Items.Count = 0 Then
            Actualiser_Locale_Albums()
            BoutonSupprimerCelluleAlbum.Enabled = False
            Exit Sub
        End If

        ' Differences in either direction between the stamps-tab lists and ListBox_PaysAlbum
        ' reset the album controls.
        For Each Timbre In Liste_Pays.Items
            If ListBox_PaysAlbum.Items.IndexOf(Timbre) = -1 Then
                Timbres_Album_Disponibles = True
                Actualiser_Locale_Albums()
                Exit For
            End If
        Next

        ' After a reset the combo is empty, so this loop resets again whenever Liste_Lots_Thèmes has
        ' items.
        For Each Timbre In Liste_Lots_Thèmes.Items
            If ListBox_PaysAlbum.Items.IndexOf(Timbre) = -1 Then
                Timbres_Album_Disponibles = True
                Actualiser_Locale_Albums()
                Exit For
            End If
        Next

        For Each Timbre In ListBox_PaysAlbum.Items
            If Liste_Pays.Items.IndexOf(Timbre) = -1 AndAlso Liste_Lots_Thèmes.Items.IndexOf(Timbre) = -1 Then
                Timbres_Album_Disponibles = True
                Actualiser_Locale_Albums()
                Exit For
            End If
        Next

        ' Only when no reset happened and the combo still shows the placeholder, pick the first
        ' country and year; ListBox_AnnéesAlbum must then hold at least one item.
        If Timbres_Album_Disponibles = False And ListBox_PaysAlbum.Items.Count > 0 And ListBox_PaysAlbum.SelectedItem = DicoRM.GetString("Choix") Then
            ListBox_PaysAlbum.SelectedIndex = 0
            ListBox_AnnéesAlbum.SelectedIndex = 0
        End If

        'Si des changements dans les pays sélectionnés sont enregistrés, exécuter l'action demandée
        If Recherche_Modifiée = True Then

            ' When ComboBoxClasseurAlbums is at index 1, Ancien_Index_Classeur_Album takes the
            ' year index; at index 2 the year index takes the binder index.
            If ComboBoxClasseurAlbums.SelectedIndex = 1 Then
                Ancien_Index_Classeur_Album = Ancien_Index_Année_Album
            End If

            If ComboBoxClasseurAlbums.SelectedIndex = 2 Then
                Ancien_Index_Année_Album = Ancien_Index_Classeur_Album
            End If

            ' Cleared before the query runs, so a failing query is not retried on the next tab
            ' entry.
            Recherche_Modifiée = False

            'Recharger les pays et séries disponibles pour les albums
            Dim Commande_SQL As OleDb.OleDbCommand = BddTimbres.CreateCommand()
            Commande_SQL.CommandText = ConstruireSQL()
            Dim Rs_BddTimbres As OleDb.OleDbDataReader = Commande_SQL.ExecuteReader

            ListBox_PaysAlbum.Items.Clear()

            Do While Rs_BddTimbres.Read
                If Not IsDBNull(Rs_BddTimbres.GetValue(0)) Then
                    ' Skip NULL names and names already listed.
                    If ListBox_PaysAlbum.Items.IndexOf(Rs_BddTimbres.GetString(0)) = -1 Then
                        ListBox_PaysAlbum.Items.Add(Rs_BddTimbres.GetString(0))
                    End If
                End If
            Loop

            Rs_BddTimbres.Close()

            ComboBoxAlbum_Série.Items.Clear()
            ' Series go into both the country combo and the series combo; the series combo is
            ' rebuilt from scratch each time.
            Dim Ajouter_Série_Album As Object = Liste_Lots_Thèmes.Items.Count

            If Ajouter_Série_Album <> 0 Then
                For Index_Item As Integer = 0 To Ajouter_Série_Album - 1
                    'Ajouter les séries
                    ListBox_PaysAlbum.Items.Add(Liste_Lots_Thèmes.Items(Index_Item))
                    ComboBoxAlbum_Série.Items.Add(Liste_Lots_Thèmes.Items(Index_Item))
                Next

            End If

            If ListBox_PaysAlbum.Items.Count = 1 Then
                LabelAlbum_Pays_Trouvé.Text = ListBox_PaysAlbum.Items.Count.ToString & DicoRM.GetString("_pays_trouvé")
            ElseIf ListBox_PaysAlbum.Items.Count > 1 Then
                LabelAlbum_Pays_Trouvé.Text = ListBox_PaysAlbum.Items.Count.ToString & DicoRM.GetString("_pays_trouvé_p")
            Else
                LabelAlbum_Pays_Trouvé.Text = DicoRM.GetString("Aucun_Pays_Trouvé")
            End If

            'Choisir le pays sélectionné dans l'onglet des albums
            'voir si le choix est toujours disponible
            'si le choix n'est plus disponible, mettre sur le choix automatique

            If Liste_Lots_Thèmes.SelectedItem <> DicoRM.GetString("Choix") And Album_Pays = DicoRM.GetString("Choix") And CStr(Album_Annee) = DicoRM.GetString("Choix") Then

                'Sélectionner la série choisie dans l'onglet des timbres
                ListBox_PaysAlbum.SelectedItem = Liste_Lots_Thèmes.SelectedItem

                ' A series choice on the stamps tab outranks a country choice; either applies only
                ' while album country and year are still the placeholder. The first page is chosen
                ' when the series has pages (none are listed when LotsTimbres holds none for it).
                If ListBox_AnnéesAlbum.Items.Count <> 0 And ComboBoxClasseurAlbums.SelectedIndex = 0 Then
                    ListBox_AnnéesAlbum.SelectedIndex = 0
                End If

                ' Exit Sub then skips the binder and year restore below.
                If ListBox_AnnéesAlbum.Items.Count <> 0 Then ListBox_AnnéesAlbum.SelectedIndex = 0
                Exit Sub

            ElseIf Liste_Pays.SelectedItem <> DicoRM.GetString("Choix") And Album_Pays = DicoRM.GetString("Choix") And CStr(Album_Annee) = DicoRM.GetString("Choix") Then

                'Sélectionner le pays choisi dans l'onglet des timbres
                ListBox_PaysAlbum.SelectedItem = Liste_Pays.SelectedItem

                If ListBox_AnnéesAlbum.Items.Count <> 0 Then
                    ListBox_AnnéesAlbum.SelectedIndex = 0
                End If

                Exit Sub

            ElseIf Album_Pays <> DicoRM.GetString("Choix") Then

                ' Keep the previous album country if it survived the reload, else take the first.
                If ListBox_PaysAlbum.Items.IndexOf(Album_Pays) <> -1 Then
                    ListBox_PaysAlbum.SelectedItem = Album_Pays
                Else
                    If ListBox_PaysAlbum.Items.Count > 0 Then ListBox_PaysAlbum.SelectedIndex = 0
                End If

            ElseIf SauvePaysLotAlbum <> DicoRM.GetString("Choix") Then

                ' The last album choice is SauvePaysLotAlbum, which Collector.21 keeps while the albums
                ' tab is shown. If it is no longer listed, the country combo is left without a
                ' selection.
                If ListBox_PaysAlbum.Items.IndexOf(SauvePaysLotAlbum) <> -1 Then
                    'Le choix dans l'onglet des timbres n'a pas été modifié. Restaurer le dernier choix de l'onglet des albums
                    ListBox_PaysAlbum.SelectedItem = SauvePaysLotAlbum
                End If
            Else
                If ListBox_PaysAlbum.Items.Count > 0 Then ListBox_PaysAlbum.SelectedIndex = 0
            End If

            ' Mode 0 restores the binder, any other mode the year; each falls back to the first
            ' item when the saved value is gone.
            If ComboBoxClasseurAlbums.SelectedIndex = 0 Then
                If Not Album_Classeur.ToString = DicoRM.GetString("Choix") Then
                    If Not ListBox_AnnéesAlbum.Items.IndexOf(Album_Classeur) = -1 Then
                        ListBox_AnnéesAlbum.SelectedItem = Album_Classeur
                    ElseIf ListBox_AnnéesAlbum.Items.Count > 0 Then
                        ListBox_AnnéesAlbum.SelectedIndex = 0
                    End If
                ElseIf ListBox_AnnéesAlbum.Items.Count > 0 Then
                    ListBox_AnnéesAlbum.SelectedIndex = 0
                End If

            Else

                If Not Album_Annee.ToString = DicoRM.GetString("Choix") Then
                    If Not ListBox_AnnéesAlbum.Items.IndexOf(Album_Annee) = -1 Then
                        ListBox_AnnéesAlbum.SelectedItem = Album_Annee
                    ElseIf ListBox_AnnéesAlbum.Items.Count > 0 Then
                        ListBox_AnnéesAlbum.SelectedIndex = 0
                    End If
                ElseIf ListBox_AnnéesAlbum.Items.Count > 0 Then
                    ListBox_AnnéesAlbum.SelectedIndex = 0
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' True as soon as a row's first column text equals the Albums_Dim or Albums_Pager resource;
    ''' False when no row matches or the query returns none. The reader is closed on every return.
    ''' </summary>
    Private Function LotsTypes_Vérifier_Note() As Boolean

        Dim Commande_SQL = BddTimbres.CreateCommand()
        Commande_SQL.CommandText = DicoRM.GetString("SQL_Types_Albums")

        Dim Rs_BddTimbres = Commande_SQL.ExecuteReader

        Do While Rs_BddTimbres.Read
            If Rs_BddTimbres.GetValue(0).ToString = DicoRM.GetString("Albums_Dim") Then
                Rs_BddTimbres.Close()
                Return True
            ElseIf Rs_BddTimbres.GetValue(0).ToString = DicoRM.GetString("Albums_Pager") Then
                Rs_BddTimbres.Close()
                Return True
            End If
        Loop

        Rs_BddTimbres.Close()

        Return False

    End Function

    ''' <summary>
    ''' The query of the country names (column 0) that the search and albums lists start with: the
    ''' same countries, in the same order, as Liste_Pays (Chargement_Choix, Collector.10).
    ''' </summary>
    Private Function ConstruireSQL() As String
        Return "SELECT DISTINCT Pays FROM Timbres WHERE Pays IS NOT NULL ORDER BY Pays"
    End Function


#Region "TimbresSérieCliCli_Change"

    ''' <summary>
    ''' Without Exit Sub both checks can apply, and tab 2 is then the one left selected.
    ''' </summary>
    Private Sub ComboBoxSérieTypes_Change(ByVal sender As Object, ByVal e As System.EventArgs)
        If 뀭뀧 < 0 Then
            Onglets.SelectedIndex = 0
        End If

        If DataGrid_Listes.Enabled = False Then
            Onglets.SelectedIndex = 2
        End If
    End Sub

#End Region

#Region "SerieTypes_Click"
    Private Sub ComboBoxSérieTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPageImport.Enter

        If 뀭뀧 < 0 Then
            Onglets.SelectedIndex = 0
            Exit Sub
        End If

        If DataGrid_Listes.Enabled = False Then
            Onglets.SelectedIndex = 2
            Exit Sub
        End If

        ' Reset the progress bar to 0 of 100, enable import and disable download.
        ProgressBar_Import.Minimum = 0
        ProgressBar_Import.Maximum = 100
        ProgressBar_Import.Value = 0

        Bouton_ImportBdd.Enabled = True
        BoutonLancerTéléchargement.Enabled = False

        Bouton_ImportBdd.Focus()

        If PingFTP = False Then
            CheckBox_Hors_Connexion.Checked = True

        Else
            If Emplacement_FTP = DicoRM.GetString("FTP_Loc") Then

            End If
        End If
    End Sub

#End Region

#Region "Choix_Lot_Click"

    ''' <summary>
    ''' Runs when the Budget tab is selected. Wired to the tab change rather than TabPageBudget.Enter:
    ''' Mono raises a TabPage's Enter again whenever the focus moves between two controls of the
    ''' page, and each run would list every line again over a filtered list.
    ''' </summary>
    Private Sub Choix_Lot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Onglets.SelectedIndexChanged
        Dim Commande_SQL As OleDb.OleDbCommand
        Dim Rs_BddTimbres As OleDb.OleDbDataReader

        If Onglets.SelectedTab IsNot TabPageBudget Then Exit Sub

        If 뀭뀧 < 0 Then
            Onglets.SelectedIndex = 0
            Exit Sub
        End If

        If DataGrid_Listes.Enabled = False Then
            Onglets.SelectedIndex = 2
            Exit Sub
        End If

        'Liste catégorie d'âge
        Commande_SQL = BddTimbres.CreateCommand()
        Commande_SQL.CommandText = DicoRM.GetString("SQL_Catégories_Âge")

        Rs_BddTimbres = Commande_SQL.ExecuteReader

        ' The lists are never cleared, so repeated clicks only add new values; a typed value not
        ' yet listed, other than the placeholder, is kept as an item ahead of the query rows.
        If ComboBox_Activités.Items.IndexOf(ComboBox_Activités.Text) = -1 And ComboBox_Activités.Text <> DicoRM.GetString("Choix") Then ComboBox_Activités.Items.Add(ComboBox_Activités.Text)

        Do While Rs_BddTimbres.Read
            If Not IsDBNull(Rs_BddTimbres.GetValue(0)) And ComboBox_Activités.Items.IndexOf(Rs_BddTimbres.GetValue(0)) = -1 Then
                ComboBox_Activités.Items.Add(Rs_BddTimbres.GetValue(0))
            End If
        Loop

        Rs_BddTimbres.Close()

        'Liste catégorie de lot
        Commande_SQL = BddTimbres.CreateCommand()
        Commande_SQL.CommandText = DicoRM.GetString("SQL_Catégories_Lots")

        Rs_BddTimbres = Commande_SQL.ExecuteReader

        If ComboBox_Produits.Items.IndexOf(ComboBox_Produits.Text) = -1 And ComboBox_Produits.Text <> DicoRM.GetString("Choix") Then ComboBox_Produits.Items.Add(ComboBox_Produits.Text)

        Do While Rs_BddTimbres.Read
            If Not IsDBNull(Rs_BddTimbres.GetValue(0)) And ComboBox_Produits.Items.IndexOf(Rs_BddTimbres.GetValue(0)) = -1 Then
                ComboBox_Produits.Items.Add(Rs_BddTimbres.GetValue(0))
            End If
        Loop

        Rs_BddTimbres.Close()

        'Actualiser
        AfficherListePays()
        ' Refresh the dependent lists only after both readers are closed.
        ChargeComboLot(Nothing, Nothing)
        AfficherBilan()
        TextBox_CoteActivité.Focus()
        TextBox_CoteActivité.SelectAll()

    End Sub

#End Region

End Class
