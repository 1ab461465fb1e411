Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ' Variables liées à une BD accessible par 2 fonctions
    Dim FiltreCasesActif, SourisEnfonce, BlocageAlbum, Reordonnancement, Initialisation, DeselectionEnCours, DedoublageEnCours As Boolean ' variables permettant de faire tourner le soft seulement dans certaines conditions
    Private ReadOnly key As Object
    Private ReadOnly Background_Recto, Background_RectoWeb As Color
    Dim MenuDroiteImage, Chemin_Complet As String
    Dim BonSens As Boolean

    ''' <summary>
    ''' Code_Monnaie is converted to Double before the face value is checked. Any conversion or
    ''' lookup error is swallowed, and the method returns leaving the selections as they were.
    ''' </summary>
    Private Sub RechercheValeurFaciale(ByVal e As Object, ByVal o As EventArgs)
        Try
            zr = ListBox_ValeurFaciale.Items.IndexOf(Valeur_Faciale.Text)

            Dim c As String = Combo_Titre.Text
            Dim d As Double = Code_Monnaie.Text

            If zr = -1 Then
                Exit Sub
            End If
            ListBox_ValeurFaciale.SelectedIndex = zr
            ' The lookup matches only items equal to this Double value. When nothing matches,
            ' -1 clears the selection.
            ListBox_AlbumÀFiltrer.SelectedIndex = ListBox_AlbumÀFiltrer.Items.IndexOf(d)
            ListBox_NuméroAlbum.SelectedIndex = ListBox_NuméroAlbum.Items.IndexOf(c)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DedoublageCasesAvant(ByVal e As Object, ByVal o As EventArgs)
        Label_ListeTimbresInfoOrigine.Text = Language.Data

        Cursor = Cursors.WaitCursor
        DedoublageEnCours = True
        SourisEnfonce = True
        ' With no album selected this is -1, the array is empty and both loops are skipped.
        ' The shift and the reselection then run with nothing to act on.
        Dim MaxSelectedIndex = ListBox_AlbumÀFiltrer.SelectedItems.Count - 1
        Dim TableauIndices(MaxSelectedIndex) As Integer
        ListBox_AlbumÀFiltrer.SelectedIndices.CopyTo(TableauIndices, 0)

        '##### DÉDOUBLAGE D'ANCIENNES CASES ##### DÉDOUBLAGE D'ANCIENNES CASES ##### DÉDOUBLAGE D'ANCIENNES CASES #####
        For index As Integer = 0 To MaxSelectedIndex
            ' Albums are handled one at a time. Selecting only this album refills the stamp
            ' lists that the arrays below are built from. DeselectionEnCours is raised only
            ' while the selection is cleared.
            DeselectionEnCours = True
            ListBox_AlbumÀFiltrer.ClearSelected()
            DeselectionEnCours = False
            ListBox_AlbumÀFiltrer.SelectedIndex = TableauIndices(index)

            ' These arrays are sized from the lists as they stand after this album was
            ' selected. They are read in parallel by the same index i.
            Dim NewMaxSelectedIndex = ListBox_NuméroTimbre.Items.Count - 1
            Dim AncienNumeroTimbre(NewMaxSelectedIndex), NomComplet(NewMaxSelectedIndex) As Object
            Dim Index_Ancien_Numero_Timbre(NewMaxSelectedIndex) As Integer
            Dim MaxNombreAncienneColonne = ListBox_AncienneColonne.Items.Count - 1 'détecction d'anciennes colonnes
            Dim AncienneColonne(MaxNombreAncienneColonne) As Object
            Dim Index_AncienneColonne(MaxNombreAncienneColonne) As Integer

            ListBox_NuméroTimbre.Items.CopyTo(NomComplet, 0)

            For i As Integer = 0 To NewMaxSelectedIndex
                Index_Ancien_Numero_Timbre(i) = i
            Next

            For i As Integer = 0 To MaxNombreAncienneColonne
                Index_AncienneColonne(i) = i
            Next

            For i As Integer = 0 To NewMaxSelectedIndex
                AncienNumeroTimbre(i) = ListBox_NomComplet.Items.Item(Index_Ancien_Numero_Timbre(i))
            Next

            For i As Integer = 0 To MaxNombreAncienneColonne
                AncienneColonne(i) = ListBox_ColonneCases.Items.Item(Index_AncienneColonne(i))
            Next

            ' Leaving the Using block disposes BddTimbres. The connection is therefore rebuilt
            ' and reopened after the block, before the next album is processed.
            Using BddTimbres
                Try
                    ' The command must carry the transaction opened on its connection, or
                    ' OleDb refuses to execute it while the transaction is pending.
                    ConnectBddTimbres = BddTimbres.BeginTransaction
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    For i As Integer = 0 To NewMaxSelectedIndex
                        RequeteBddTimbres.CommandText = Recherche_cases & AncienNumeroTimbre(i)
                        Dim LecteurBddTimbres As OleDbDataReader = RequeteBddTimbres.ExecuteReader
                        LecteurBddTimbres.Read()
                        Dim Valeur_Photo1_Defaut As Integer = LecteurBddTimbres.GetValue(0)
                        Dim Valeur_Photo2_Defaut As Integer = LecteurBddTimbres.GetValue(1)
                        LecteurBddTimbres.Close()
                        Dim zf As Integer = 0
                        Dim zg As Integer = 0
                        ' Only stamps whose first value is above 1 are moved. zg is the second
                        ' value minus 1, floored at 0, while zf keeps the unfloored result.
                        ' For example, values 5 and 3 give zg = zf = 2, and the stamp is
                        ' rewritten as 3 and 1. A second value of 0 gives zf = -1, so only the
                        ' final update runs, and it writes the values back unchanged.
                        If Valeur_Photo1_Defaut > 1 Then
                            zg = Valeur_Photo2_Defaut - 1
                            zf = zg
                            If zg < 0 Then
                                zg = 0
                            End If
                            ' A stamp missing from the old column list gets the
                            ' deplacer_timbre update. Otherwise the linked old column is read
                            ' and both of its values are shifted up by zg.
                            If ListBox_AncienneColonne.Items.IndexOf(NomComplet(i)) = -1 And zf > 0 Then
                                RequeteBddTimbres.CommandText = deplacer_timbre1 + CStr(zf) + deplacer_timbre2 + CStr(zg) + deplacer_timbre3 & AncienNumeroTimbre(i)
                                RequeteBddTimbres.ExecuteNonQuery()
                            ElseIf zf > 0 Then
                                RequeteBddTimbres.CommandText = Recherche_cases & AncienneColonne(i)
                                Dim LecteurBddTimbres3 As OleDbDataReader = RequeteBddTimbres.ExecuteReader
                                LecteurBddTimbres3.Read()
                                Dim zh As Integer = LecteurBddTimbres3.GetValue(0) + zg
                                Dim zi As Integer = LecteurBddTimbres3.GetValue(1) + zg
                                LecteurBddTimbres3.Close()

                                RequeteBddTimbres.CommandText = deplacer_case1 + CStr(zh) + deplacer_case2 + CStr(zi) + deplacer_timbre4 & AncienneColonne(i)
                                RequeteBddTimbres.ExecuteNonQuery()
                            End If

                            RequeteBddTimbres.CommandText = deplacer_case1 + CStr(Valeur_Photo1_Defaut - zg) + deplacer_case2 + CStr(Valeur_Photo2_Defaut - zg) + deplacer_timbre4 & AncienNumeroTimbre(i)
                            RequeteBddTimbres.ExecuteNonQuery()
                        End If
                    Next
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ex As Exception
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                End Try
            End Using

            BddTimbres = New OleDbConnection(AccesBddTimbres) 'éviter un bug durant les transactions 
            BddTimbres.Open()
        Next
        '##### FIN DÉDOUBLAGE D'ANCIENNES CASES ##### FIN DÉDOUBLAGE D'ANCIENNES CASES ##### FIN DÉDOUBLAGE D'ANCIENNES CASES #####

        If ListBox_Album.Items.IndexOf(NonClassé) = -1 Then
            AjouterNonClassé()
        End If

        ListBox_AlbumÀFiltrer.ClearSelected()
        ' The original selection is restored while Initialisation is raised. The change
        ' handler is then called once directly, with Nothing arguments.
        Initialisation = True

        For index As Integer = MaxSelectedIndex To 0 Step -1
            ListBox_AlbumÀFiltrer.SelectedIndex = TableauIndices(index)
        Next
        Initialisation = False
        ListBox_AlbumÀFiltrer_SelectedIndexChanged(Nothing, Nothing)

        Cursor = Cursors.Default
    End Sub

    Private Sub EnvoyerTouches(ByVal e As Object, ByVal o As EventArgs)
        ' SendKeys sends the keys to whichever window has focus at that moment.
        My.Computer.Keyboard.SendKeys(Touches_Envoyer)
    End Sub

    ''' <summary>
    ''' The wider search list applies only while CheckBoxGauche5 is checked; the same check
    ''' guards the narrowing.
    ''' </summary>
    Private Sub ListeRecherche_Agrandir(ByVal e As Object, ByVal o As EventArgs)
        If CheckBoxGauche5.Checked = True Then
            ListBox_Recherche.Width = 240
        End If
    End Sub

    Private Sub ListeRecherche_Reduire(ByVal e As Object, ByVal o As EventArgs)
        If CheckBoxGauche5.Checked = True Then
            ListBox_Recherche.Width = 170
        End If
    End Sub

    Private Sub DedoublageCasesArriere(ByVal e As Object, ByVal o As EventArgs)
        Label_ListeTimbresInfoOrigine.Text = Language.Data
        Cursor = Cursors.WaitCursor
        DedoublageEnCours = True
        SourisEnfonce = True
        Dim MaxSelectedIndex = ListBox_AlbumÀFiltrer.SelectedItems.Count - 1
        Dim TableauIndices(MaxSelectedIndex) As Integer
        ListBox_AlbumÀFiltrer.SelectedIndices.CopyTo(TableauIndices, 0)

        '##### DÉDOUBLAGE D'ANCIENNES CASES ##### DÉDOUBLAGE D'ANCIENNES CASES ##### DÉDOUBLAGE D'ANCIENNES CASES #####
        For index As Integer = 0 To MaxSelectedIndex
            DeselectionEnCours = True
            ListBox_AlbumÀFiltrer.ClearSelected()
            DeselectionEnCours = False
            ListBox_AlbumÀFiltrer.SelectedIndex = TableauIndices(index)

            Dim NewMaxSelectedIndex = ListBox_NuméroTimbre.Items.Count - 1
            Dim AncienNumeroTimbre(NewMaxSelectedIndex), NomComplet(NewMaxSelectedIndex) As Object
            Dim Index_Ancien_Numero_Timbre(NewMaxSelectedIndex) As Integer
            Dim MaxNombreAncienneColonne = ListBox_AncienneColonne.Items.Count - 1 'détecction d'anciennes colonnes
            Dim AncienneColonne(MaxNombreAncienneColonne) As Object
            Dim Index_AncienneColonne(MaxNombreAncienneColonne) As Integer

            ListBox_NuméroTimbre.Items.CopyTo(NomComplet, 0)

            For i As Integer = 0 To NewMaxSelectedIndex
                Index_Ancien_Numero_Timbre(i) = i
            Next

            For i As Integer = 0 To MaxNombreAncienneColonne
                Index_AncienneColonne(i) = i
            Next

            For i As Integer = 0 To NewMaxSelectedIndex
                AncienNumeroTimbre(i) = ListBox_NomComplet.Items.Item(Index_Ancien_Numero_Timbre(i))
            Next

            For i As Integer = 0 To MaxNombreAncienneColonne
                AncienneColonne(i) = ListBox_ColonneCases.Items.Item(Index_AncienneColonne(i))
            Next

            Using BddTimbres
                Try
                    ConnectBddTimbres = BddTimbres.BeginTransaction
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    For i As Integer = 0 To NewMaxSelectedIndex
                        RequeteBddTimbres.CommandText = Recherche_cases & AncienNumeroTimbre(i)
                        Dim LecteurBddTimbres As OleDbDataReader = RequeteBddTimbres.ExecuteReader
                        LecteurBddTimbres.Read()
                        Dim Valeur_Photo1_Defaut As Integer = LecteurBddTimbres.GetValue(0)
                        Dim Valeur_Photo2_Defaut As Integer = LecteurBddTimbres.GetValue(1)
                        LecteurBddTimbres.Close()
                        Dim zf As Integer = 0
                        Dim zh As Integer = 0
                        zh = 0
                        ' For example, values 6 and 2 give zf = 3. The stamp becomes 3 and 2,
                        ' because only its first value moves back. The guard already requires
                        ' zf > 0, so zh stays 0 in the update below.
                        zf = Valeur_Photo1_Defaut - Valeur_Photo2_Defaut - 1
                        If Valeur_Photo1_Defaut > 1 And zf > 0 Then
                            If zf <= 0 Then
                                zf = 0
                            End If
                            zh = 0
                            If ListBox_AncienneColonne.Items.IndexOf(NomComplet(i)) = -1 Then
                                RequeteBddTimbres.CommandText = deplacer_timbre1 + CStr(zf) + deplacer_timbre2 + CStr(zh) + deplacer_timbre3 & AncienNumeroTimbre(i)
                                RequeteBddTimbres.ExecuteNonQuery()
                            Else
                                RequeteBddTimbres.CommandText = Recherche_cases & AncienneColonne(i)
                                Dim LecteurBddTimbres3 As OleDbDataReader = RequeteBddTimbres.ExecuteReader
                                LecteurBddTimbres3.Read()
                                ' Only the first value of the old column is shifted, by zf.
                                ' Its second value is written back as read.
                                Dim andi As Integer = LecteurBddTimbres3.GetValue(0) + zf
                                Dim zi As Integer = LecteurBddTimbres3.GetValue(1)
                                LecteurBddTimbres3.Close()

                                RequeteBddTimbres.CommandText = deplacer_case1 + CStr(andi) + deplacer_case2 + CStr(zi) + deplacer_timbre4 & AncienneColonne(i)
                                RequeteBddTimbres.ExecuteNonQuery()
                            End If

                            RequeteBddTimbres.CommandText = deplacer_case1 + CStr(Valeur_Photo1_Defaut - zf) + deplacer_case2 + CStr(Valeur_Photo2_Defaut) + deplacer_timbre4 & AncienNumeroTimbre(i)
                            RequeteBddTimbres.ExecuteNonQuery()
                        End If
                    Next
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ex As Exception
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                End Try
            End Using

            BddTimbres = New OleDbConnection(AccesBddTimbres) 'éviter un bug durant les transactions 
            BddTimbres.Open()
        Next
        '##### FIN DÉDOUBLAGE D'ANCIENNES CASES ##### FIN DÉDOUBLAGE D'ANCIENNES CASES ##### FIN DÉDOUBLAGE D'ANCIENNES CASES #####

        If ListBox_Album.Items.IndexOf(NonClassé) = -1 Then
            AjouterNonClassé()
        End If

        ListBox_AlbumÀFiltrer.ClearSelected()
        Initialisation = True

        For index As Integer = MaxSelectedIndex To 0 Step -1
            ListBox_AlbumÀFiltrer.SelectedIndex = TableauIndices(index)
        Next
        Initialisation = False
        ListBox_AlbumÀFiltrer_SelectedIndexChanged(Nothing, Nothing)
        Cursor = Cursors.Default
    End Sub

    Private Sub CheckBoxGaucheShowCases_CheckStateChanged(ByVal e As Object, ByVal o As EventArgs)
        ' The registry stores CheckState as its integer value (0 unchecked, 1 checked, 2
        ' indeterminate). The write happens before the display changes, on every state change.
        My.Computer.Registry.SetValue(CStr(key), AffichageCasesVides, CheckBoxGaucheShowCases.CheckState)
        If CheckBoxGaucheShowCases.CheckState = CheckState.Checked Then
            LabelAffichageCases.ForeColor = Color.OrangeRed
            LabelAffichageCases.Text = ActivatedFunc1
            ' Turning the option on empties DataGridView_Timbres; turning it off leaves the
            ' grid as it is.
            DataGridView_Timbres.Rows.Clear()
            DataGridView_Timbres.Refresh()
        Else
            LabelAffichageCases.ForeColor = Color.FromArgb(80, 80, 80)
            LabelAffichageCases.Text = DisabledFunct
        End If
    End Sub

    Private Sub ListBox_AlbumÀFiltrer_MouseUp(ByVal e As Object, ByVal o As MouseEventArgs)
        ' Nothing happens unless zd is non-zero. Album mode 0 redraws the HTML view, and mode
        ' 1 runs the unclassified web move.
        If zd <> 0 Then
            Cursor = Cursors.WaitCursor
            DeplacerWeb = False
            If ComboBox_NomAlbum.SelectedIndex = 0 Then
                AfficheHTML()
            End If
            If ComboBox_NomAlbum.SelectedIndex = 1 Then
                DeplacerWebNonClassé()
            End If
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CheckBoxGauche2_CheckStateChanged(ByVal e As Object, ByVal o As EventArgs)
        RadButton1.CheckState = CheckBoxGauche2.CheckState
        ' The search index is reset to -1 before the timer tick is run by hand. The checked
        ' selection is refreshed after that tick.
        Ancien_Index_Recherche = -1
        TimerRecherche_Tick(Nothing, Nothing)
        RechercheCocheSélection()
    End Sub

    Private Sub ListBox_AnnéeAlbum_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs)
        Dim w As Integer = ListBox_AnnéeAlbum.SelectedIndex
        ' "w = -1 = False" reads as (w = -1) = False, so this block needs a selected year
        ' while the album mode is 0 or 3. A previous tab of 0 or 1 maps to mode 1, and tab 2
        ' to mode 2. And/Or evaluate both sides here.
        If w = -1 = False And (ComboBox_NomAlbum.SelectedIndex = 0 Or ComboBox_NomAlbum.SelectedIndex = 3) Then
            BlocageAlbum = True
            If Ancien_Index_TabPageAlbums = 1 Then
                ComboBox_NomAlbum.SelectedIndex = 1
            End If
            If Ancien_Index_TabPageAlbums = 2 Then
                ComboBox_NomAlbum.SelectedIndex = 2
            End If
            If Ancien_Index_TabPageAlbums = 0 Then
                ComboBox_NomAlbum.SelectedIndex = 1
            End If
        End If
        If w = Ancien_Index_Année_Album And ComboBox_NomAlbum.SelectedIndex = 1 Then
            BlocageAlbum = True
            Exit Sub
        ElseIf w = Ancien_Index_Année_Album = False And ComboBox_NomAlbum.SelectedIndex = 1 Then
            BlocageAlbum = False
            Exit Sub
        End If
        If w = Ancien_Index_Classeur_Album And ComboBox_NomAlbum.SelectedIndex = 2 Then
            BlocageAlbum = True
            Exit Sub
        ElseIf w = Ancien_Index_Classeur_Album = False And ComboBox_NomAlbum.SelectedIndex = 2 Then
            BlocageAlbum = False
            Exit Sub
        End If
    End Sub

    Private Sub PictureBox_TimbreActuel_Recharger(ByVal e As Object, ByVal o As EventArgs)
        PictureBox_TimbreActuel.ImageLocation = Chemin_Complet
    End Sub

    Private Sub Button_Filtre_Click(ByVal e As Object, ByVal o As EventArgs)
        ' The case filter acts only when a search entry is chosen. The wait cursor is restored
        ' on every exit.
        If ComboBox_Recherche.SelectedIndex <> -1 Then
            Dim Filtre As Integer = ComboBox_FiltrerCases.SelectedIndex
            Dim zw As Integer
            Dim NombreLignes As Integer = DataGridView_Cases.Rows.Count
            Dim NombreColonnes As Integer = DataGridView_Cases.Columns.Count
            Cursor = Cursors.WaitCursor

            ' Filters 1 to 12 read columns 11 and 12 as counts, and an empty cell converts to
            ' 0. Each pass sets every row visible or hidden, so a new filter fully replaces
            ' the previous one. Rows are never removed.
            Select Case Filtre
                Case 0
                    If NombreLignes = 0 Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If

                    ' A cell counts only when both its row and its column are visible, so
                    ' cells divided by visible columns gives the visible row count.
                    Dim valueVisible As Integer = DataGridView_Cases.GetCellCount(DataGridViewElementStates.Visible)
                    ' Visible is a Boolean and True converts to -1, so subtracting zs and zt
                    ' adds one column for each of columns 4 and 18 that is shown. With 20
                    ' columns and both shown, the divisor is 20 - 7 + 1 + 1 = 15.
                    Dim zs As Integer = DataGridView_Cases.Columns(4).Visible
                    Dim zt As Integer = DataGridView_Cases.Columns(18).Visible

                    ' If the visible row count differs from the total, some rows are hidden,
                    ' so every row is shown again. CInt rounds the quotient to the nearest
                    ' integer.
                    If CInt(valueVisible / (NombreColonnes - 7 - zs - zt)) <> NombreLignes Then
                        For i As Integer = 0 To NombreLignes - 1
                            DataGridView_Cases.Rows(i).Visible = True
                        Next
                    End If
                ' Keeps only rows where both counts are 0.
                Case 1
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        Dim zv As Integer = DataGridView_Cases.Item(11, i).Value
                        zw = DataGridView_Cases.Item(12, i).Value
                        If zv + zw > 0 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                ' Hides rows where both counts are positive; a row with one count at 0 stays.
                Case 2
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        Dim zv As Integer = DataGridView_Cases.Item(11, i).Value
                        zw = DataGridView_Cases.Item(12, i).Value
                        If zv > 0 And zw > 0 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                Case 3
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        Dim zv As Integer = DataGridView_Cases.Item(11, i).Value
                        If zv > 0 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                Case 4
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        zw = DataGridView_Cases.Item(12, i).Value
                        If zw > 0 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                ' Keeps only rows where both counts are non-zero.
                Case 5
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        Dim zv As Integer = DataGridView_Cases.Item(11, i).Value
                        zw = DataGridView_Cases.Item(12, i).Value
                        If zv = 0 Or zw = 0 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                ' Hides only rows where both counts are 0.
                Case 6
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        Dim zv As Integer = DataGridView_Cases.Item(11, i).Value
                        zw = DataGridView_Cases.Item(12, i).Value
                        If zv = 0 And zw = 0 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                Case 7
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        Dim zv As Integer = DataGridView_Cases.Item(11, i).Value
                        If zv = 0 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                Case 8
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        zw = DataGridView_Cases.Item(12, i).Value
                        If zw = 0 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                ' Keeps only rows where both counts are at least 2.
                Case 9
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        Dim zv As Integer = DataGridView_Cases.Item(11, i).Value
                        zw = DataGridView_Cases.Item(12, i).Value
                        If zv <= 1 Or zw <= 1 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                ' Hides rows where both counts are 1 or less; a row stays if either count is 2
                ' or more.
                Case 10
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        Dim zv As Integer = DataGridView_Cases.Item(11, i).Value
                        zw = DataGridView_Cases.Item(12, i).Value
                        If zv <= 1 And zw <= 1 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                Case 11
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        Dim zv As Integer = DataGridView_Cases.Item(11, i).Value
                        If zv <= 1 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
                Case 12
                    For i As Integer = 0 To DataGridView_Cases.RowCount - 1
                        zw = DataGridView_Cases.Item(12, i).Value
                        If zw <= 1 Then
                            DataGridView_Cases.Rows(i).Visible = False
                        Else
                            DataGridView_Cases.Rows(i).Visible = True
                        End If

                    Next
            End Select

            If ComboBox_FiltrerCases.SelectedIndex <> -1 Then
                RechercheCocheSélection()
            End If

            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ComboBox_Recherche_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs)
        ' The second test reads as (index = 15) = True. Reselecting entry 15 when it was
        ' already the old index does nothing.
        If Ancien_Index_Recherche = 15 And ComboBox_Recherche.SelectedIndex = 15 = True Then Exit Sub
        If ListBox_Recherche.SelectedIndex = -1 Then
            If ListBox_Recherche.Items.Count > 0 Then
                ListBox_Recherche.SelectedIndex = 0
            End If
        Else
            ' Entries 17 to 30 enable the case filter and its check box.
            If ComboBox_Recherche.SelectedIndex > 16 And ComboBox_Recherche.SelectedIndex < 31 Then
                Cursor = Cursors.Default

                Button_Filtre.Enabled = True
                ComboBox_FiltrerCases.Enabled = True
                CheckBoxGauche4.Enabled = True

                Button_Filtre.BackColor = Color.LemonChiffon
                ComboBox_FiltrerCases.BackColor = Color.LemonChiffon

                FiltreCasesActif = True
            Else
                Button_Filtre.BackColor = Color.WhiteSmoke
                Button_Filtre.Enabled = False

                ' Entries 9 and 10 keep the filter combo usable while the case grid has rows.
                ' For other entries with rows, the combo keeps its current state.
                If (ComboBox_Recherche.SelectedIndex = 9 Or ComboBox_Recherche.SelectedIndex = 10) And DataGridView_Cases.Rows.Count <> 0 Then
                    ComboBox_FiltrerCases.BackColor = Color.LemonChiffon
                    ComboBox_FiltrerCases.Enabled = True
                Else
                    If DataGridView_Cases.Rows.Count = 0 Then
                        ComboBox_FiltrerCases.BackColor = Color.WhiteSmoke
                        ComboBox_FiltrerCases.Enabled = False
                    End If
                End If

                CheckBoxGauche4.Enabled = False

                ' An unset binder choice defaults to index 1.
                If ComboBox_ClasseurAlbum.SelectedIndex = -1 Then
                    ComboBox_ClasseurAlbum.SelectedIndex = 1
                End If
            End If
        End If
    End Sub

    Private Sub NuméroAlbumSuivant(ByVal e As Object, ByVal o As EventArgs)
        ' The album number advances by one only when a next entry exists. The selection is
        ' cleared first with Reordonnancement raised, and the change handler is called
        ' directly afterwards.
        If ListBox_NuméroAlbum.SelectedIndex < ListBox_NuméroAlbum.Items.Count - 1 Then 'J'enpeche l'incr'ementation du n° si le curseur depasse le dernier index
            Dim Numéro1 As Integer = ListBox_NuméroAlbum.SelectedIndex
            Reordonnancement = True
            ListBox_NuméroAlbum.ClearSelected()
            ListBox_NuméroAlbum.SelectedIndex = Numéro1 + 1
            Album_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub DataGridView_Cases_Verifier(ByVal e As Object, ByVal o As EventArgs)
        If DataGridView_Cases.Enabled = False Then
            ' A disabled case grid sends the view to tab 2.
            TabControl_Albums.SelectedIndex = 2
        End If
    End Sub

    Private Sub DataGridView_EditingControlShowing(ByVal e As Object, ByVal o As DataGridViewEditingControlShowingEventArgs)
        BonSens = True
    End Sub

    Private Sub AjusterTailleImage(ByVal e As Object, ByVal o As EventArgs)

        ' The text must hold two numbers separated by " x " with the spaces, such as "30 x
        ' 40". Without a separator, reading the second element throws, and non-numeric parts
        ' fail conversion.
        Dim Dimensions As Object = Split(Trim(TextBoxModifNom4.Text.ToLower.Replace("X", "x")), " x ")
        Dim Largeur As Integer = Dimensions(0) ' conversion des resultats en integer
        Dim Hauteur As Integer = Dimensions(1)

        ' Both sides must exceed 3; otherwise the text is reset from Numero_Album and its
        ' change handler rerun.
        If Largeur > 3 And Hauteur > 3 Then 'Si le nom de l'image n'est pas conforme à la norme
            ' The image is fitted in a 325 box. A portrait image, for example 30 x 40, becomes
            ' 244 by 325 and is centred on x = 303, top 50. A landscape image, for example 40
            ' x 30, becomes 325 by 244 and is centred on y = 212, left 140. Doubles round when
            ' converted to Size and Point.
            If Largeur / Hauteur <= 1 Then
                PictureBox_TimbreRetouch2.Size = New Size(325 * (Largeur / Hauteur), 325)
                PictureBox_TimbreRetouch2.Location = New Point(303 - ((325 * (Largeur / Hauteur)) / 2), 50)
            Else
                PictureBox_TimbreRetouch2.Size = New Size(325, 325 * (Hauteur / Largeur))
                PictureBox_TimbreRetouch2.Location = New Point(140, 212 - (325 * (Hauteur / Largeur)) / 2)
            End If
        Else
            TextBoxModifNom4.Text = Numero_Album.Text
            TextBoxModifNom4_TextChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub ComboBox_NatureTimbre_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs)
        ' "Muet" and NonClassé both lock the nature combo itself along with the value fields.
        ' Another path must re-enable it before the nature can be changed here.
        If ComboBox_NatureTimbre.Text = "Muet" Then
            ComboBox_NatureTimbre.Enabled = False
            Valeur_Faciale.Enabled = False
            Code_Monnaie.Enabled = False
            Combo_Titre.Enabled = False
            Code_Monnaie.BackColor = Color.WhiteSmoke
            Combo_Titre.BackColor = Color.WhiteSmoke
        Else
            If ComboBox_NatureTimbre.Text = NonClassé Then
                ComboBox_NatureTimbre.Enabled = False
                Valeur_Faciale.Enabled = False
                Code_Monnaie.Enabled = False
                Combo_Titre.Enabled = False
                Code_Monnaie.BackColor = Color.WhiteSmoke
                Combo_Titre.BackColor = Color.WhiteSmoke
            Else
                ComboBox_NatureTimbre.Enabled = True
                Valeur_Faciale.Enabled = True
                Code_Monnaie.Enabled = True
                Combo_Titre.Enabled = True
                Code_Monnaie.BackColor = Color.LemonChiffon
                Combo_Titre.BackColor = Color.LemonChiffon
            End If
        End If
    End Sub

    Private Sub CopierPhotoRecto(ByVal e As Object, ByVal o As EventArgs)
        ' The list's background colour selects the copy routine: a selected list in the
        ' matching recto colour uses its own copy. Every other case falls back to
        ' CopiePhotoRectoScanvers4.
        Select Case MenuDroiteImage
            Case Recto
                If ListBox_ImagesScannées.SelectedItems.Count <> 0 And ListBox_ImagesScannées.BackColor = Background_Recto Then
                    CopiePhotoRectoScanvers3()
                Else
                    CopiePhotoRectoScanvers4()
                End If

            Case Recto_Web
                If ListBox_AncienneColonne.SelectedItems.Count <> 0 And ListBox_AncienneColonne.BackColor = Background_RectoWeb Then
                    CopiePhotoRectoScanvers()
                Else
                    CopiePhotoRectoScanvers4()
                End If
            Case Else
                CopiePhotoRectoScanvers4()
        End Select
    End Sub

End Class
