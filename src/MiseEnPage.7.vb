Imports System.Data.OleDb


Partial Public Class MiseEnPage
	Inherits System.Windows.Forms.Form


	Private Sub Ajout_Timbre_Page(ByVal e As System.Object, ByVal o As System.EventArgs)

		'Efface la ligne correspondante aux anciens choix
		If page_Album.SelectedIndex <> -1 Then
			'Ci'dessus on est sur que l'on selectionne bien un élément dans la Listbox des Pages (page_Album)

			'On garde en mémoire les choix effectués par L'utilisateur
			Dim TextPages = Collector.Principale.Textes(page_Album.SelectedIndex + 1, 0)
			Dim Origine_Champ As String = Principale.LgChampAlbum.Text
			Dim Origine_Emplacement As Integer = page_Album.SelectedIndex
			Dim Origine_IDPays = Principale.LgOngAlbum.SelectedItem

			Dim RequeteBdO As OleDbCommand = Collector.Principale.BddTimbres.CreateCommand
			RequeteBdO.CommandText = Constantes.Form_Mep_QRY_Recup_Texte & Str(TextPages)
			RequeteBdO.ExecuteNonQuery()

			'Retrouver les pages qui vont permettre de construire la nouvelle page
			Dim RqBddPage As OleDbCommand = Collector.Principale.BddTimbres.CreateCommand
			If Principale.TypeAlbum.Items.IndexOf(Principale.LgCombo.SelectedItem) <> -1 Then
				RqBddPage.CommandText = Constantes.Form_Mep_SELECT_Recup_Info_Page + Principale.GetStringSQL(Principale.LgCombo.Text) + Constantes.Form_Mep_AndNumPage + Principale.GetStringSQL(Trim(Principale.LgOngAlbum.Text)) + Constantes.Form_Mep_FinOrderNumPage
			End If

			If Principale.TypeCatalogue.Items.IndexOf(Principale.LgCombo.SelectedItem) <> -1 Then
				RqBddPage.CommandText = Constantes.Form_Mep_SELECT_Recup_Info_Page2 + Principale.GetStringSQL(Principale.LgCombo.Text) + Constantes.Form_Mep_AndCatNumPage + Principale.GetStringSQL(Trim(Principale.LgOngAlbum.Text)) + Constantes.Form_Mep_FinOrderNumPage
			End If
			' This test comes last, so in class mode it overrides whatever the two previous tests
			' set.
			If Principale.LgCombo.SelectedItem = Constantes.Form_Mep_ClassPays Or Principale.LgCombo.SelectedItem = Constantes.Form_FRM_inv_mode_clas Then
				RqBddPage.CommandText = Constantes.Form_Mep_SELECT_Recup_Info_Page2 + Principale.GetStringSQL(Principale.LgCombo.Text) + Constantes.Form_Mep_AndCatNumPage + Principale.GetStringSQL(Trim(Principale.LgOngAlbum.Text)) + Constantes.Form_Mep_FinOrderNumPage
			End If
			Dim RqLocal As OleDbDataReader = RqBddPage.ExecuteReader
			page_Album.Items.Clear()
			Dim Compteur As Integer = 0
			While RqLocal.Read
				Compteur += 1
				page_Album.Items.Add(RqLocal.GetString(1))
				' Rows 1 to n are refilled in list order, so Textes row k matches page_Album index
				' k - 1.
				Collector.Principale.Textes(Compteur, 0) = RqLocal.GetValue(0)
				Collector.Principale.Textes(Compteur, 1) = RqLocal.GetString(1)
				' Null values in columns 2 to 4 are stored as an empty string, so later reads of
				' Textes never get DBNull.
				If IsDBNull(RqLocal.GetValue(2)) = False Then
					Collector.Principale.Textes(Compteur, 2) = RqLocal.GetValue(2)
				Else
					Collector.Principale.Textes(Compteur, 2) = Constantes.Form_Mep_ChaineVide
				End If
				If IsDBNull(RqLocal.GetValue(3)) = False Then
					Collector.Principale.Textes(Compteur, 3) = RqLocal.GetValue(3)
				Else
					Collector.Principale.Textes(Compteur, 3) = Constantes.Form_Mep_ChaineVide
				End If
				If IsDBNull(RqLocal.GetValue(4)) = False Then
					Collector.Principale.Textes(Compteur, 4) = RqLocal.GetValue(4)
				Else
					Collector.Principale.Textes(Compteur, 4) = Constantes.Form_Mep_ChaineVide
				End If
			End While
			RqLocal.Close()
			NumPage.Text = Constantes.Form_Mep_ChaineVide
			Nom_Page2.Text = Constantes.Form_Mep_ChaineVide

			Principale.AfficheHTML()
			If page_Album.Items.Count <> 0 Then
				' The next page number is the last listed entry's final two characters plus one.
				' For example, an entry ending in "07" gives 8, formatted with Form_Mep_FormatNum.
				' Only those two characters are read.
				Lb_NumPageCree_1_1.Text = Constantes.Form_Mep_NumPage & Format(CInt(Strings.Right(page_Album.Items.Item(page_Album.Items.Count - 1), 2)) + 1, Constantes.Form_Mep_FormatNum)
				' The selection moves to the entry just before the one that was chosen. When the
				' first entry was chosen, it falls back to index 0.
				Origine_Emplacement -= 1
				If CInt(Origine_Emplacement) > -1 Then
					page_Album.SelectedIndex = Origine_Emplacement
				End If
				If Origine_Emplacement = -1 And page_Album.Items.Count > 0 Then
					page_Album.SelectedIndex = 0
				End If
			Else 'Si le tableau des pages de l'album est vide 
				' With no pages left, the label shows the first-page text and the country list
				' goes back to the entry selected before the reload.
				Lb_NumPageCree_1_1.Text = Constantes.Form_Mep_1Timbre
				If Principale.LgOngAlbum.Items.Count > 0 Then
					Principale.LgOngAlbum.SelectedItem = Origine_IDPays
				End If
				If TypeOng.Items.Count <> 0 Then
					TypeOng.SelectedIndex = 0
				End If
			End If
			' This puts back the field text captured before the reload and the display refresh.
			Principale.LgChampAlbum.Text = Origine_Champ
		End If
	End Sub


	Private Sub RecupText(ByVal e As System.Object, ByVal o As System.EventArgs)
		' The typed text is kept in TexteAlbum_Temp before the field is replaced by the prompt
		' text.
		Collector.Principale.TexteAlbum_Temp = TexteAlbum.Text

		TexteAlbum.Text = Constantes.Form_Mep_FRM_Mep_TexteAlbum_GotFocus

	End Sub

	Private Sub PrepareBddAvantSauve(ByVal e As Object, ByVal o As FormClosedEventArgs) Handles Me.FormClosed


		TexteAlbum.Text = Constantes.Form_Mep_ChaineVide

		Principale.CptTextes = 0
		Principale.TEXTE_Album = page_Album.SelectedItem
		' Support type, size and colour name are joined with Form_Mep_Tiret in that order, e.g.
		' type, dash, size, dash, colour.
		Principale.StatusMEP = TypeSupport.SelectedItem + Constantes.Form_Mep_Tiret + TailleSupport.SelectedItem + Constantes.Form_Mep_Tiret + NomPays_New_Type.SelectedItem

		' The new type menu is enabled only while the country list holds no Form_Mep_AjoutPays
		' entry.
		If Principale.LgOngAlbum.Items.IndexOf(Constantes.Form_Mep_AjoutPays) = -1 Then
			Principale.MEP_nouv_type.Enabled = True
		Else
			Principale.MEP_nouv_type.Enabled = False
		End If

		' The form's position at closing is kept in PointAlbum.
		Principale.PointAlbum = New System.Drawing.Point(Me.Location.X, Me.Location.Y)

	End Sub


	Dim CPT_Deplacement As String
	Private Sub Deplace_Timbre_Page(ByVal e As System.Object, ByVal o As System.EventArgs)

		' The target is the LgOngAlbum entry right after Ancien_Index_Page_Album. CPT_Deplacement
		' is a String, so it is converted back to a number for the comparison and as an item
		' index.
		CPT_Deplacement = Principale.Ancien_Index_Page_Album + 1
		' When the target index is beyond the last entry there is no page to move to, so only a
		' message is shown.
		If Principale.LgOngAlbum.Items.Count <= CPT_Deplacement Then
			MsgBox(Constantes.Form_Mep_Cpt_Depla, MsgBoxStyle.Information, Constantes.Form_Mep_VersionTitre)

		Else

			Dim j As Object = page_Album.SelectedItems.Count
			' These arrays run from 0 to j, but only 1 to j are filled. Slot 0 stays unused.
			Dim MonSelectedIndex(j) As Integer
			Dim MonSelectedItems(j) As String

			Dim i As Object
			' Indices and texts are copied first because the loop below calls ClearSelected and
			' sets SelectedIndex, which would change SelectedIndices while it runs.
			For i = 1 To j
				MonSelectedIndex(i) = page_Album.SelectedIndices(i - 1)
				MonSelectedItems(i) = page_Album.Items(MonSelectedIndex(i))
			Next


			Dim I_Principale As Object
			For I_Principale = 1 To j

				Dim RequeteBdO As OleDbCommand = Collector.Principale.BddTimbres.CreateCommand
				If Principale.TypeAlbum.Items.IndexOf(Principale.LgCombo.SelectedItem) <> -1 Then
					RequeteBdO.CommandText = Constantes.Form_Mep_INSERT_New_Page + Principale.GetStringSQL(MonSelectedItems(I_Principale)) + Constantes.Form_Mep_CheminTitreAlbumChemin + Principale.GetStringSQL(Principale.LgCombo.Text) + Constantes.Form_Mep_AndNumPage + Principale.GetStringSQL(Trim(Collector.Principale.LgOngAlbum.Items(CPT_Deplacement))) + Constantes.Form_Mep_FinOrderNumPage
				End If
				If Principale.TypeCatalogue.Items.IndexOf(Principale.LgCombo.SelectedItem) <> -1 Then
					RequeteBdO.CommandText = Constantes.Form_Mep_INSERT_New_Page + Principale.GetStringSQL(MonSelectedItems(I_Principale)) + Constantes.Form_Mep_CheminTitreCataloguePLus + Principale.GetStringSQL(Principale.LgCombo.Text) + Constantes.Form_Mep_AndCatNumPage2 + Principale.GetStringSQL(Trim(Collector.Principale.LgOngAlbum.Items(CPT_Deplacement))) + Constantes.Form_Mep_FinOrderNumPage
				End If
				If Collector.Principale.LgCombo.SelectedItem = Constantes.Form_Mep_ClassPays Or Collector.Principale.LgCombo.SelectedItem = Constantes.Form_FRM_inv_mode_clas Then
					RequeteBdO.CommandText = Constantes.Form_Mep_INSERT_New_Page + Principale.GetStringSQL(MonSelectedItems(I_Principale)) + Constantes.Form_Mep_CheminTitreCataloguePLus + Principale.GetStringSQL(Principale.LgCombo.Text) + Constantes.Form_Mep_AndCatNumPage2 + Principale.GetStringSQL(Trim(Collector.Principale.LgOngAlbum.Items(CPT_Deplacement))) + Constantes.Form_Mep_FinOrderNumPage
				End If

				Dim RqLocal As OleDbDataReader = RequeteBdO.ExecuteReader
				' A row means the item already has a record for the target page, so its key is
				' reused and the record is updated. Otherwise a new key is computed and a record
				' is inserted.
				If RqLocal.HasRows Then
					RqLocal.Read()
					Collector.Principale.Clef_Max = RqLocal.GetValue(0)

					RqLocal.Close()
					page_Album.ClearSelected()
					page_Album.SelectedIndex = MonSelectedIndex(I_Principale)
					' This string is built the same way as in the insert branch below: size, a
					' dash, one marker per checked mode, then the colour code. Both must stay
					' identical.
					Dim Chaine_Info As String = TailleSupport.SelectedItem + Constantes.Form_Mep_Tiret
					If ModeStamp.Checked = True Then Chaine_Info &= Constantes.Form_Mep_Stamp
					If ModePorte.Checked = True Then Chaine_Info &= Constantes.Form_Mep_0
					If ModeMarque.Checked = True Then Chaine_Info &= Constantes.Form_Mep_Ms
					Chaine_Info += Collector.Principale.WriteCouleur(NomPays_New_Type.SelectedItem)
					' Using disposes the shared BddTimbres connection when the block ends. That is
					' why a fresh connection is opened after each pass of the loop.
					Using Collector.Principale.BddTimbres
						Collector.Principale.ConnectBddTimbres = Collector.Principale.BddTimbres.BeginTransaction
						Collector.Principale.RequeteBddTimbres.Connection = Collector.Principale.BddTimbres
						Collector.Principale.RequeteBddTimbres.Transaction = Collector.Principale.ConnectBddTimbres

						Collector.Principale.RequeteBddTimbres.CommandText = Constantes.Form_Mep_UPDATE_Insert_New_Page_Title + Principale.GetStringSQL(Nom_Page2.Text) + Constantes.Form_Mep_UPDATE_1_SET_Num_page + Principale.GetStringSQL(Trim(Collector.Principale.LgOngAlbum.Items.Item(CPT_Deplacement))) + Constantes.Form_Mep_UPDATE_2_SET_LgOng + Principale.GetStringSQL(NumPage.Text) + Constantes.Form_Mep_UPDATE_3_SET_NomPage + Principale.GetStringSQL(Chaine_Info) + Constantes.Form_Mep_UPDATE_4_WHERE_Num + Str(Collector.Principale.Clef_Max)

						Collector.Principale.RequeteBddTimbres.ExecuteNonQuery()
						Collector.Principale.ConnectBddTimbres.Commit()
						Collector.Principale.BddTimbres.Close()
					End Using
				Else
					Dim RecupNumPage As OleDbCommand = Collector.Principale.BddTimbres.CreateCommand
					RecupNumPage.CommandText = Constantes.Form_Mep_SELECT_Num_Insert_New_Page
					Dim RqLocal0 As OleDbDataReader = RecupNumPage.ExecuteReader
					RqLocal0.Read()
					' DBNull means there are no records yet, so keys start at 1. Otherwise the new
					' key is the highest existing key plus one.
					If IsDBNull(RqLocal0.GetValue(0)) Then
						Collector.Principale.Clef_Max = 1
					Else
						Collector.Principale.Clef_Max = RqLocal0.GetValue(0) + 1
					End If
					RqLocal0.Close()
					page_Album.ClearSelected()
					page_Album.SelectedIndex = MonSelectedIndex(I_Principale)
					Collector.Principale.Champ(1) = MonSelectedItems(I_Principale)
					If Collector.Principale.TypeAlbum.Items.IndexOf(Collector.Principale.LgCombo.SelectedItem) <> -1 Then
						Collector.Principale.Champ(2) = Constantes.Form_Mep_Champ2_TypeAlbum
					End If
					If Collector.Principale.TypeCatalogue.Items.IndexOf(Collector.Principale.LgCombo.SelectedItem) <> -1 Then
						Collector.Principale.Champ(2) = Constantes.Form_Mep_Champ2_TypeCatalogue
					End If

					If Collector.Principale.LgCombo.SelectedItem = Constantes.Form_Mep_ClassPays Or Collector.Principale.LgCombo.SelectedItem = Constantes.Form_FRM_inv_mode_clas Then
						Collector.Principale.Champ(2) = Constantes.Form_Mep_Champ2_TypeCatalogue
					End If
					Dim Chaine_Info As String = TailleSupport.SelectedItem + Constantes.Form_Mep_Tiret
					If ModeStamp.Checked = True Then Chaine_Info &= Constantes.Form_Mep_Stamp
					If ModePorte.Checked = True Then Chaine_Info &= Constantes.Form_Mep_0
					If ModeMarque.Checked = True Then Chaine_Info &= Constantes.Form_Mep_Ms
					Chaine_Info += Collector.Principale.WriteCouleur(NomPays_New_Type.SelectedItem)
					Collector.Principale.Champ(3) = Collector.Principale.GetStringSQL(Chaine_Info)
					Collector.Principale.Champ(4) = Collector.Principale.GetStringSQL(Nom_Page2.Text)
					If Collector.Principale.TypeAlbum.Items.IndexOf(Collector.Principale.LgCombo.SelectedItem) <> -1 Then
						Collector.Principale.Champ(11) = Collector.Principale.GetStringPays(CStr(Collector.Principale.LgCombo.SelectedItem))
					Else
						Collector.Principale.Champ(11) = Constantes.Form_Mep_IncPage
					End If
					Collector.Principale.Champ(18) = Collector.Principale.GetStringSQL(Constantes.Form_Mep_Champ18_TypeOng)
					Collector.Principale.Champ(19) = Collector.Principale.GetStringSQL(NumPage.Text)
					' In catalogue and class modes, Champ(11) is overwritten here, replacing the
					' value set above.
					If Collector.Principale.TypeCatalogue.Items.IndexOf(Collector.Principale.LgCombo.SelectedItem) <> -1 Then
						Collector.Principale.Champ(20) = Collector.Principale.GetStringPays(CStr(Collector.Principale.LgCombo.SelectedItem))
						Collector.Principale.Champ(11) = Collector.Principale.GetStringPays(CStr(Collector.Principale.LgCombo.SelectedItem))
					ElseIf Collector.Principale.LgCombo.SelectedItem = Constantes.Form_Mep_ClassPays Or Collector.Principale.LgCombo.SelectedItem = Constantes.Form_FRM_inv_mode_clas Then
						Collector.Principale.Champ(20) = Constantes.Form_Mep_PagesCat + Collector.Principale.LgCombo.SelectedItem + Constantes.Form_Mep_PagesCat
						Collector.Principale.Champ(11) = Constantes.Form_Mep_PagesCat + Collector.Principale.LgCombo.SelectedItem + Constantes.Form_Mep_PagesCat
					Else
						Collector.Principale.Champ(20) = Constantes.Form_Mep_IncPage
					End If
					Collector.Principale.Champ(21) = Collector.Principale.GetStringSQL(Trim(Collector.Principale.LgOngAlbum.Items.Item(CPT_Deplacement)))

					Using Collector.Principale.BddTimbres
						Collector.Principale.ConnectBddTimbres = Collector.Principale.BddTimbres.BeginTransaction
						Collector.Principale.RequeteBddTimbres.Connection = Collector.Principale.BddTimbres
						Collector.Principale.RequeteBddTimbres.Transaction = Collector.Principale.ConnectBddTimbres

						' Values go in the order key, 1, 2, 3, 4, 11, 19, 18, 20, 21, with 19
						' before 18. The separator constants between them must follow this order.
						Collector.Principale.RequeteBddTimbres.CommandText = Constantes.Form_Mep_INSERT_Insert_New_Page & Str(Collector.Principale.Clef_Max) & Constantes.Form_Mep_Virg & Collector.Principale.Champ(1) & Constantes.Form_Mep_Pt_Virg2 & Collector.Principale.Champ(2) & Constantes.Form_Mep_Pt_Virg & Collector.Principale.Champ(3) & Constantes.Form_Mep_Virg_Pt_Virg & Collector.Principale.Champ(4) & Constantes.Form_Mep_Pt_Virg & Collector.Principale.Champ(11) & Constantes.Form_Mep_Virg_Pt_Virg2 & Collector.Principale.Champ(19) & Constantes.Form_Mep_Pt_Virg & Collector.Principale.Champ(18) & Constantes.Form_Mep_Pt_Virg & Collector.Principale.Champ(20) & Constantes.Form_Mep_Pt_Virg & Collector.Principale.Champ(21) & Constantes.Form_Mep_End_INSERT

						Collector.Principale.RequeteBddTimbres.ExecuteNonQuery()
						Collector.Principale.ConnectBddTimbres.Commit()
						Collector.Principale.BddTimbres.Close()


					End Using
				End If
				RqLocal.Close()
				' BddTimbres is reopened because the Using block above disposed it. The next
				' selected item and the rest of the program keep using this shared connection.
				Collector.Principale.BddTimbres = New OleDbConnection(Constantes.Connexion_Timbres)
				Collector.Principale.BddTimbres.Open()
			Next
		End If

	End Sub


	''' <summary>
	''' This works like RecupText but shows the second prompt text.
	''' </summary>
	Private Sub RecupText2(ByVal e As System.Object, ByVal o As System.EventArgs)
		Collector.Principale.TexteAlbum_Temp = TexteAlbum.Text
		TexteAlbum.Text = Constantes.Form_Mep_FRM_Mep_TexteAlbum_GotFocus2

	End Sub
End Class
