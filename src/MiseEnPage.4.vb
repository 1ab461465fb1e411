Imports System.Data.Oledb
Imports ICSharpCode.SharpZipLib.Zip
Imports System.DirectoryServices
Imports Microsoft.Office.Interop
Partial Public Class MiseEnPage
    Inherits System.Windows.Forms.Form

#Region "Evènements OnClick, OnChange... des objets graphiques"

    Sub Bouton_ModTexte_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Choix_Ref As Object
        Dim Position As String
        Dim Texte As String
        Dim Adresse_Temp As Object
        Dim Requete As OleDbCommand
        Dim Enreg As OleDbDataReader
        Dim Cpt As Integer

        If WTableBase.CptTextes = 1 Then Exit Sub

        If ListeTableauTextesMEP.SelectedIndex <> -1 AndAlso TexteModifiable.Enabled Then

            Position = WTableBase.Textes(ListeTableauTextesMEP.SelectedIndex + 1, 0)
            Adresse_Temp = WTableBase.PaysTexte.Text
            ' *****************************************************************************************************
            Texte = Text_Position.SelectedItem + fPosition()

            If AfficherDateTexte.Checked = True Then
                Texte = Texte & fEspace()
            End If

            If CentrerTexte.Checked = True Then
                Texte = Texte & fCentrer()
            End If

            If Au_ImpressionTexte.Checked = True Then
                Texte = Texte & Dsn_Impr_Txt()
            End If

            Texte = Texte + WTableBase.WriteCouleur(ComboCouleurTextes.SelectedItem)
            Texte = Texte & fPosition()

            If RadioNormal.Checked = True Then Texte = Texte & fStyleNormal()
            If RadioItalique.Checked = True Then Texte = Texte & fStyleItalique()
            If RadioGras.Checked = True Then Texte = Texte & fStyleGras()

            Using WTableBase.BddTimbres
                WTableBase.ConnectBddTimbres = WTableBase.BddTimbres.BeginTransaction

                WTableBase.RequeteBddTimbres.Connection = WTableBase.BddTimbres
                WTableBase.RequeteBddTimbres.Transaction = WTableBase.ConnectBddTimbres

                If WTableBase.Choix_Pays_Lot_Album.Items.IndexOf(WTableBase.SauvePaysLotAlbum) <> -1 Then
                    WTableBase.RequeteBddTimbres.CommandText = fUPDATEtblTextes() + ListeTableauTextesMEP.Text + fNomText() + WTableBase.GetStringSQL(TexteModifiable.Text) + fTypeText() + WTableBase.GetStringSQL(Trim(WTableBase.ComboPaysLotAlbum.Text)) + fSuiteText() + WTableBase.GetStringSQL(ModTexte.Text) + fPaysText() + WTableBase.GetStringPays(WTableBase.Choix_Pays_Lots) + fFicTexts() + WTableBase.GetStringSQL(Texte) + fPosText() + Str(Position)
                End If

                ' dans TblTextes on met eventuellement le pays
                If WTableBase.Choix_Pays_Lot_Timbres.Items.IndexOf(WTableBase.SauvePaysLotAlbum) <> -1 Then
                    WTableBase.RequeteBddTimbres.CommandText = fUPDATEtblTextes() + ListeTableauTextesMEP.Text + fNomDsn() + WTableBase.GetStringSQL(TexteModifiable.Text) + fTypeText() + WTableBase.GetStringSQL(Trim(WTableBase.ComboPaysLotAlbum.Text)) + fSuiteText() + WTableBase.GetStringSQL(ModTexte.Text) + fPaysDsn() + WTableBase.GetStringPays(WTableBase.Choix_Pays_Lots) + fFicTexts() + WTableBase.GetStringSQL(Texte) + fPosText() + Str(Position)
                End If

                ' dans TblTextes on met eventuellement le pays
                If WTableBase.ComboChoixPaysLot.SelectedItem = ValChoixPays Or WTableBase.ComboChoixPaysLot.SelectedItem = ValChoixLot Then
                    WTableBase.RequeteBddTimbres.CommandText = fUPDATEtblTextes() + ListeTableauTextesMEP.Text + fNomDsn() + WTableBase.GetStringSQL(TexteModifiable.Text) + fTypeText() + WTableBase.GetStringSQL(Trim(WTableBase.ComboPaysLotAlbum.Text)) + fSuiteText() + WTableBase.GetStringSQL(ModTexte.Text) + fPaysDsn() + WTableBase.GetStringPays(WTableBase.Choix_Pays_Lots) + fFicTexts() + WTableBase.GetStringSQL(Texte) + fPosText() + Str(Position)
                End If

                WTableBase.RequeteBddTimbres.ExecuteNonQuery()

                WTableBase.ConnectBddTimbres.Commit()
                WTableBase.BddTimbres.Close()
            End Using

            ' **************************************************  PARTIE 2 ***************************************************

            WTableBase.BddTimbres = New OleDbConnection(fBDD())
            WTableBase.BddTimbres.Open()

            Requete = WTableBase.BddTimbres.CreateCommand
            If WTableBase.Choix_Pays_Lot_Album.Items.IndexOf(WTableBase.SauvePaysLotAlbum) <> -1 Then
                Requete.CommandText = fSELECTtblTextes() + WTableBase.GetStringSQL(WTableBase.SauvePaysLotAlbum) + fOuPaysText() + WTableBase.GetStringSQL(Trim(WTableBase.ComboPaysLotAlbum.Text)) + fIDTexte()
            End If

            ' dans TblTextes on met eventuellement le pays
            If WTableBase.Choix_Pays_Lot_Timbres.Items.IndexOf(WTableBase.SauvePaysLotAlbum) <> -1 Then
                Requete.CommandText = fSELECTtblDsn() + WTableBase.GetStringSQL(WTableBase.SauvePaysLotAlbum) + fSuiteDsn() + WTableBase.GetStringSQL(Trim(WTableBase.ComboPaysLotAlbum.Text)) + fIDTexte()
            End If

            ' dans TblTextes on met eventuellement le pays
            If WTableBase.ComboChoixPaysLot.SelectedItem = ValChoixPays Or WTableBase.ComboChoixPaysLot.SelectedItem = ValChoixLot Then
                Requete.CommandText = fSELECTtblDsn() + WTableBase.GetStringSQL(WTableBase.SauvePaysLotAlbum) + fSuiteDsn() + WTableBase.GetStringSQL(Trim(WTableBase.ComboPaysLotAlbum.Text)) + fIDTexte()
            End If

            Enreg = Requete.ExecuteReader()

            ListeTableauTextesMEP.Items.Clear()

            While Enreg.Read() = True
                Cpt = Cpt + 1
                ListeTableauTextesMEP.Items.Add(Enreg.GetString(1))

                WTableBase.Textes(Cpt, 0) = Enreg.GetValue(0)
                WTableBase.Textes(Cpt, 1) = Enreg.GetString(1)

                If Not IsDBNull(Enreg.GetValue(2)) Then
                    WTableBase.Textes(Cpt, 2) = Enreg.GetValue(2)
                Else
                    WTableBase.Textes(Cpt, 2) = vbNullString
                End If

                If Not IsDBNull(Enreg.GetValue(3)) Then
                    WTableBase.Textes(Cpt, 3) = Enreg.GetValue(3)
                Else
                    WTableBase.Textes(Cpt, 3) = vbNullString
                End If

                If Not IsDBNull(Enreg.GetValue(4)) Then
                    WTableBase.Textes(Cpt, 4) = Enreg.GetValue(4)
                Else
                    WTableBase.Textes(Cpt, 4) = vbNullString
                End If
            End While

            Enreg.Close()

            Choix_Ref = InStr(1, ModTexte.Text, fSeparateurTxt(), CompareMethod.Binary)

            ' on magouille le texte si nécéssaire
            If CInt(Mid(ModTexte.Text, Choix_Ref + 1, 20)) > 150 Then
                WTableBase.DeplacerWeb = True
            Else
                WTableBase.DeplacerWeb = False
            End If

            ModTexte.Text = vbNullString
            TexteModifiable.Text = vbNullString

            ' on affiche l'album
            WTableBase.AfficheHTML()

            ListeTableauTextesMEP.SelectedIndex = ListeTableauTextesMEP.Items.IndexOf(WTableBase.Choix_Texte)

            WTableBase.PaysTexte.Text = Adresse_Temp
        End If

        Dim LaCle As String = WTableBase.Clef_Timbre(LstImages.SelectedIndex + 1, 0)

        If TexteModifiable.Enabled = False Then

            Using WTableBase.BddTimbres
                WTableBase.ConnectBddTimbres = WTableBase.BddTimbres.BeginTransaction

                WTableBase.RequeteBddTimbres.Connection = WTableBase.BddTimbres
                WTableBase.RequeteBddTimbres.Transaction = WTableBase.ConnectBddTimbres

                WTableBase.RequeteBddTimbres.CommandText = fUPDATETblImages() & ModTexte.Text & fPositiontxt() & Str(LaCle)
                WTableBase.RequeteBddTimbres.ExecuteNonQuery()

                WTableBase.ConnectBddTimbres.Commit()
                WTableBase.BddTimbres.Close()
            End Using

            WTableBase.BddTimbres = New OleDbConnection(fBDD())
            WTableBase.BddTimbres.Open()

            WTableBase.Clef_Timbre(LstImages.SelectedIndex + 1, 1) = ModTexte.Text

            If WTableBase.Catal_Collec = 0 Then

                ' on magouille le texte si nécéssaire
                If WTableBase.Choix_Pays = WTableBase.ComboChoixPaysLot.SelectedItem And WTableBase.Choix_Référence = LstImages.SelectedItem Then
                    WTableBase.TexteAlbum.Text = ModTexte.Text
                End If

                If WTableBase.Choix_Lot = WTableBase.ComboChoixPaysLot.SelectedItem And WTableBase.Choix_Référence = LstImages.SelectedItem Then
                    WTableBase.TexteAlbum.Text = ModTexte.Text
                End If
            End If

            Choix_Ref = InStr(1, ModTexte.Text, fSeparateurTxt(), CompareMethod.Binary)

            ' on magouille le texte si nécéssaire
            If CInt(Mid(ModTexte.Text, Choix_Ref + 1, 20)) > 150 Then
                WTableBase.DeplacerWeb = True
            Else
                WTableBase.DeplacerWeb = False
            End If

            ' on affiche l'album
            WTableBase.AfficheHTML()
        End If

        Me.Refresh()
    End Sub

    Private Sub Bouton_ModTexte_Vider_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        WTableBase.TexteAlbum_Temp = TexteAlbumMEP.Text
        TexteAlbumMEP.Text = AsscDfSansTitre()
    End Sub

    Private Sub Bouton_ModTexte_SupprText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' **************************************************************************************************
        ' ** On détermine qu'elle est l'indice le plus élevé du nom de cet album
        ' **************************************************************************************************
        If Microsoft.VisualBasic.Left(NomModTexte.Text, 6) <> AsscDfCATXX() Or Not NomModTexte.Text.Length = 8 Then
            NomModTexte.Text = AsscDfCATXX() &
            Format((CInt(Microsoft.VisualBasic.Right(CStr(ListeTableauTextesMEP.Items(ListeTableauTextesMEP.Items.Count - 1)), 2)) + 1), AsscDfformat())
        End If

        If IsError(CInt(Microsoft.VisualBasic.Right(NomModTexte.Text, 2))) Or CInt(Microsoft.VisualBasic.Right(NomModTexte.Text, 2)) < 0 Then
            NomModTexte.Text = AsscDfCATXX() &
            Format((CInt(Microsoft.VisualBasic.Right(CStr(ListeTableauTextesMEP.Items(ListeTableauTextesMEP.Items.Count - 1)), 2)) + 1), AsscDfformat())
        End If

        TexteAlbumMEP.Text = WTableBase.TexteAlbum_Temp

    End Sub

    Private Sub Bouton_NvText_Vider_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        WTableBase.TexteAlbum_Temp = TexteAlbumMEP.Text
        TexteAlbumMEP.Text = AsscDfNvTexte()
    End Sub

    Private Sub Bouton_NvText_EnregText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Position_Dbt As String
        Dim Position_Dbt_Lot As Object
        Dim Position_Dbt_Album As String

        Dim Nb_Elt_Selec As Object
        Dim Elt_Sel() As Integer
        Dim Pos_Ref() As Integer
        Dim Index_Dbt As Object
        Dim Index_Index As Object
        Dim Choix_Ref As Object

        If ModTexte.Text = vbNullString Then Exit Sub

        If LstImages.SelectedItems.Count <> 0 Then
            Nb_Elt_Selec = LstImages.SelectedItems.Count
        Else
            Nb_Elt_Selec = ListeTableauTextesMEP.SelectedItems.Count
        End If

        ' dimensionn des tableaux de stockage
        ReDim Elt_Sel(Nb_Elt_Selec)

        ReDim Pos_Ref(Nb_Elt_Selec)
        Pos_Ref(0) = 300

        ' on stocke les positions
        For Index_Dbt = 1 To Nb_Elt_Selec Step 1
            If LstImages.SelectedItems.Count <> 0 Then
                Elt_Sel(Index_Dbt) = LstImages.SelectedIndices(Index_Dbt - 1)
            Else
                Elt_Sel(Index_Dbt) = ListeTableauTextesMEP.SelectedIndices(Index_Dbt - 1)
            End If
        Next

        For Index_Index = 1 To Nb_Elt_Selec Step 1
            If LstImages.SelectedItems.Count <> 0 Then
                LstImages.ClearSelected()
                LstImages.SelectedIndex = Elt_Sel(Index_Index)
            Else
                ListeTableauTextesMEP.ClearSelected()
                ListeTableauTextesMEP.SelectedIndex = Elt_Sel(Index_Index)
            End If

            Choix_Ref = InStr(1, ModTexte.Text, fSeparateurTxt(), CompareMethod.Binary)

            If Choix_Ref > 0 Then
                Position_Dbt = Mid(ModTexte.Text, 1, Choix_Ref - 1)
                Position_Dbt_Lot = Mid(ModTexte.Text, Choix_Ref + 1, 20)
                Pos_Ref(Index_Index) = CInt(Position_Dbt)
            End If
        Next

        For Index_Dbt = 1 To Nb_Elt_Selec Step 1
            If LstImages.SelectedItems.Count <> 0 Then
                LstImages.SelectedIndex = Elt_Sel(Index_Dbt)
            Else
                ListeTableauTextesMEP.SelectedIndex = Elt_Sel(Index_Dbt)
            End If

            If Pos_Ref(Index_Dbt) < Pos_Ref(0) Then Pos_Ref(0) = Pos_Ref(Index_Dbt)
        Next

        For Index_Index = 1 To Nb_Elt_Selec Step 1
            If LstImages.SelectedItems.Count <> 0 Then
                LstImages.ClearSelected()
                LstImages.SelectedIndex = Elt_Sel(Index_Index)
            Else
                ListeTableauTextesMEP.ClearSelected()
                ListeTableauTextesMEP.SelectedIndex = Elt_Sel(Index_Index)
            End If

            Choix_Ref = InStr(1, ModTexte.Text, fSeparateurTxt(), CompareMethod.Binary)

            Position_Dbt_Album = fSansTitre()

            If Choix_Ref > 0 Then
                Position_Dbt = Mid(ModTexte.Text, 1, Choix_Ref - 1)
                Position_Dbt_Album = Mid(ModTexte.Text, Choix_Ref + 1, 20)
            End If

            ModTexte.Text = Pos_Ref(0) & fSeparateurTxt() & Position_Dbt_Album
            Bouton_ModTexte_Click(Nothing, Nothing)
        Next

        ' on réinitialise la sélection à ce qu'elle était
        For Index_Dbt = 1 To Nb_Elt_Selec Step 1
            If LstImages.SelectedItems.Count <> 0 Then
                LstImages.SelectedIndex = Elt_Sel(Index_Dbt)
            Else
                ListeTableauTextesMEP.SelectedIndex = Elt_Sel(Index_Dbt)
            End If
        Next

        TexteAlbumMEP.Text = vbNullString
        WTableBase.TexteAlbum_Temp = vbNullString
    End Sub

    Private Sub Bouton_NvText_AnnulText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        WTableBase.TexteAlbum_Temp = TexteAlbumMEP.Text
        TexteAlbumMEP.Text = AsscDfAnnulTexte()
    End Sub

#End Region

End Class
