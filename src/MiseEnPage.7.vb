' Handles two button clicks, their hover hints and the closing of the page-layout window, all
' working on shared state held by the Collector form: its open connection BddTimbres, the Textes
' table that mirrors Liste_Textes, and the Champ and Clef_Max scratch fields. The Bouton_SupTexte
' handler runs one command keyed on the selected text, then re-reads the page's texts into both
' the list and Textes and reselects a neighbour. The Bouton_CopieTexte handler sends each selected
' text to the page after Ancien_Index_Page_Album, updating a matching row there or inserting one
' under a fresh key, each in its own transaction. Closing the window hands its choices back to
' Collector.
Imports System.Data.OleDb


Partial Public Class MiseEnPage
	Inherits System.Windows.Forms.Form


	Private Sub Ajout_Timbre_Page(ByVal e As System.Object, ByVal o As System.EventArgs) Handles Bouton_SupTexte.Click

		'Efface la ligne correspondante aux anciens choix
		If Liste_Textes.SelectedIndex <> -1 Then
			'Ci'dessus on est sur que l'on selectionne bien un élément dans la Listbox des Pages (Liste_Textes)

			'On garde en mémoire les choix effectués par L'utilisateur
			Dim TextPages = My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 0)
			' These three are captured before the list is rebuilt so they can be put back
			' afterwards: the country text at the end, the page selection when no text remains,
			' and the index to choose a neighbour.
			Dim Origine_Champ As String = My.Forms.Collector.ComboBox_Pays.Text
			Dim Origine_Emplacement As Integer = Liste_Textes.SelectedIndex
			Dim Origine_IDPays = My.Forms.Collector.ListBox_PagesAlbum.SelectedItem

			Dim RequeteBdO As OleDbCommand = My.Forms.Collector.BddTimbres.CreateCommand
			' Str puts a leading space before a positive key, so the number is separated from the
			' constant's text.
			RequeteBdO.CommandText = Constantes.Form_Mep_QRY_Recup_Texte & Str(TextPages)
			RequeteBdO.ExecuteNonQuery()

			'Retrouver les pages qui vont permettre de construire la nouvelle page
			Dim RqBddPage As OleDbCommand = My.Forms.Collector.BddTimbres.CreateCommand
			' The three tests run in turn and a later match overwrites CommandText, so the two
			' class values take precedence; the lots/themes and class branches build identical
			' text with the second query and Form_Mep_AndCatNumPage.
			If My.Forms.Collector.Liste_Pays.Items.IndexOf(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem) <> -1 Then
				RqBddPage.CommandText = Constantes.Form_Mep_SELECT_Recup_Info_Page + My.Forms.Collector.GetStringSQL(My.Forms.Collector.ListBox_PaysAlbum.Text) + Constantes.Form_Mep_AndNumPage + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) + Constantes.Form_Mep_FinOrderNumPage
			End If

			If My.Forms.Collector.Liste_Lots_Thèmes.Items.IndexOf(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem) <> -1 Then
				RqBddPage.CommandText = Constantes.Form_Mep_SELECT_Recup_Info_Page2 + My.Forms.Collector.GetStringSQL(My.Forms.Collector.ListBox_PaysAlbum.Text) + Constantes.Form_Mep_AndCatNumPage + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) + Constantes.Form_Mep_FinOrderNumPage
			End If
			If My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Constantes.Form_Mep_ClassPays Or My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Constantes.Form_FRM_inv_mode_clas Then
				RqBddPage.CommandText = Constantes.Form_Mep_SELECT_Recup_Info_Page2 + My.Forms.Collector.GetStringSQL(My.Forms.Collector.ListBox_PaysAlbum.Text) + Constantes.Form_Mep_AndCatNumPage + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) + Constantes.Form_Mep_FinOrderNumPage
			End If
			Dim RqLocal As OleDbDataReader = RqBddPage.ExecuteReader
			' Clearing the list drops its selection, which is why the original index was saved
			' above.
			Liste_Textes.Items.Clear()
			Dim Compteur As Integer = 0
			' Each row gives the key (0), the displayed text (1) and three optional fields whose
			' nulls become Form_Mep_ChaineVide; Textes rows past the new count keep their previous
			' values.
			While RqLocal.Read
				Compteur += 1
				Liste_Textes.Items.Add(RqLocal.GetString(1))
				' Rows 1 to n are refilled in list order, so Textes row k matches Liste_Textes index
				' k - 1.
				My.Forms.Collector.Textes(Compteur, 0) = RqLocal.GetValue(0)
				My.Forms.Collector.Textes(Compteur, 1) = RqLocal.GetString(1)
				If IsDBNull(RqLocal.GetValue(2)) = False Then
					My.Forms.Collector.Textes(Compteur, 2) = RqLocal.GetValue(2)
				Else
					My.Forms.Collector.Textes(Compteur, 2) = Constantes.Form_Mep_ChaineVide
				End If
				If IsDBNull(RqLocal.GetValue(3)) = False Then
					My.Forms.Collector.Textes(Compteur, 3) = RqLocal.GetValue(3)
				Else
					My.Forms.Collector.Textes(Compteur, 3) = Constantes.Form_Mep_ChaineVide
				End If
				If IsDBNull(RqLocal.GetValue(4)) = False Then
					My.Forms.Collector.Textes(Compteur, 4) = RqLocal.GetValue(4)
				Else
					My.Forms.Collector.Textes(Compteur, 4) = Constantes.Form_Mep_ChaineVide
				End If
			End While
			RqLocal.Close()
			TextBox_XYTexte.Text = Constantes.Form_Mep_ChaineVide
			TextBox_Texte.Text = Constantes.Form_Mep_ChaineVide

			My.Forms.Collector.AfficheHTML()
			If Liste_Textes.Items.Count <> 0 Then
				' The next number comes from the last two characters of the last item, so they
				' must be digits or CInt throws; an item ending in 07 gives 7 + 1 = 8, formatted
				' with Form_Mep_FormatNum after the Form_Mep_NumPage prefix.
				TextBox_Prochain.Text = Constantes.Form_Mep_NumPage & Format(CInt(Strings.Right(Liste_Textes.Items.Item(Liste_Textes.Items.Count - 1), 2)) + 1, Constantes.Form_Mep_FormatNum)
				' Selection moves to the item before the one acted on: index 3 gives 2, while
				' index 0 gives -1 and falls through to selecting the first item.
				Origine_Emplacement -= 1
				If CInt(Origine_Emplacement) > -1 Then
					Liste_Textes.SelectedIndex = Origine_Emplacement
				End If
				If Origine_Emplacement = -1 And Liste_Textes.Items.Count > 0 Then
					Liste_Textes.SelectedIndex = 0
				End If
			Else 'Si le tableau des pages de l'album est vide 
				' With no text left, the page selection captured at the start is restored on
				' Collector and the first stamp of the page is selected.
				TextBox_Prochain.Text = Constantes.Form_Mep_1Timbre
				If My.Forms.Collector.ListBox_PagesAlbum.Items.Count > 0 Then
					My.Forms.Collector.ListBox_PagesAlbum.SelectedItem = Origine_IDPays
				End If
				If Liste_Timbres_Page.Items.Count <> 0 Then
					Liste_Timbres_Page.SelectedIndex = 0
				End If
			End If
			' Restores the country text captured at the start, undoing any change made by the
			' calls above.
			My.Forms.Collector.ComboBox_Pays.Text = Origine_Champ
		End If
	End Sub


	''' <summary>
	''' On hover, the current label text is stored in TexteAlbum_Temp before the hint replaces it.
	''' </summary>
	Private Sub RecupText(ByVal e As System.Object, ByVal o As System.EventArgs) Handles Bouton_SupTexte.MouseEnter
		My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text

		Label_ErreurTexte.Text = Constantes.Form_Mep_FRM_Mep_TexteAlbum_GotFocus

	End Sub

	''' <summary>
	''' Runs after the window has closed, passing its settings back to Collector: the text counter
	''' reset to zero, the selected text, the style summary and the window position.
	''' </summary>
	Private Sub PrepareBddAvantSauve(ByVal e As Object, ByVal o As FormClosedEventArgs) Handles Me.FormClosed


		Label_ErreurTexte.Text = Constantes.Form_Mep_ChaineVide

		My.Forms.Collector.CptTextes = 0
		My.Forms.Collector.TEXTE_Album = Liste_Textes.SelectedItem
		' The three selections are joined by Form_Mep_Tiret as step, size, colour; if any list has
		' no selection its part contributes nothing.
		My.Forms.Collector.StatusMEP = ComboBox_Pas.SelectedItem + Constantes.Form_Mep_Tiret + ComboBox_Taille.SelectedItem + Constantes.Form_Mep_Tiret + ListBox_Couleur.SelectedItem

		' The preface button is enabled only while the album page list does not contain the
		' Form_Mep_AjoutPays entry.
		If My.Forms.Collector.ListBox_PagesAlbum.Items.IndexOf(Constantes.Form_Mep_AjoutPays) = -1 Then
			My.Forms.Collector.Bouton_Préface.Enabled = True
		Else
			My.Forms.Collector.Bouton_Préface.Enabled = False
		End If

		My.Forms.Collector.PointAlbum = New System.Drawing.Point(Me.Location.X, Me.Location.Y)

	End Sub


	''' <summary>
	''' Declared as String but holds a page index; it converts back implicitly when used as a list
	''' index, so Ancien_Index_Page_Album 2 gives "3", the fourth page item.
	''' </summary>
	Dim CPT_Deplacement As String
	Private Sub Deplace_Timbre_Page(ByVal e As System.Object, ByVal o As System.EventArgs) Handles Bouton_CopieTexte.Click

		CPT_Deplacement = My.Forms.Collector.Ancien_Index_Page_Album + 1
		' There must be a page after the current one; with 3 pages and current index 2 the target
		' is 3, which does not exist, so only the message is shown.
		If My.Forms.Collector.ListBox_PagesAlbum.Items.Count <= CPT_Deplacement Then
			MsgBox(Constantes.Form_Mep_Cpt_Depla, MsgBoxStyle.Information, Constantes.Form_Mep_VersionTitre)

		Else

			' Indices and texts are copied into 1-based arrays (slot 0 unused) because the loop
			' below changes the selection, which would shift SelectedIndices while it is being
			' read.
			Dim j As Object = Liste_Textes.SelectedItems.Count
			Dim MonSelectedIndex(j) As Integer
			Dim MonSelectedItems(j) As String

			Dim i As Object
			For i = 1 To j
				MonSelectedIndex(i) = Liste_Textes.SelectedIndices(i - 1)
				MonSelectedItems(i) = Liste_Textes.Items(MonSelectedIndex(i))
			Next


			Dim I_Principale As Object
			For I_Principale = 1 To j

				Dim RequeteBdO As OleDbCommand = My.Forms.Collector.BddTimbres.CreateCommand
				' Same precedence as in the handler above: a class value overrides the earlier
				' branches, and the query filters the target page by the chosen text.
				If My.Forms.Collector.Liste_Pays.Items.IndexOf(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem) <> -1 Then
					RequeteBdO.CommandText = Constantes.Form_Mep_INSERT_New_Page + My.Forms.Collector.GetStringSQL(MonSelectedItems(I_Principale)) + Constantes.Form_Mep_CheminTitreAlbumChemin + My.Forms.Collector.GetStringSQL(My.Forms.Collector.ListBox_PaysAlbum.Text) + Constantes.Form_Mep_AndNumPage + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Items(CPT_Deplacement))) + Constantes.Form_Mep_FinOrderNumPage
				End If
				If My.Forms.Collector.Liste_Lots_Thèmes.Items.IndexOf(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem) <> -1 Then
					RequeteBdO.CommandText = Constantes.Form_Mep_INSERT_New_Page + My.Forms.Collector.GetStringSQL(MonSelectedItems(I_Principale)) + Constantes.Form_Mep_CheminTitreCataloguePLus + My.Forms.Collector.GetStringSQL(My.Forms.Collector.ListBox_PaysAlbum.Text) + Constantes.Form_Mep_AndCatNumPage2 + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Items(CPT_Deplacement))) + Constantes.Form_Mep_FinOrderNumPage
				End If
				If My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Constantes.Form_Mep_ClassPays Or My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Constantes.Form_FRM_inv_mode_clas Then
					RequeteBdO.CommandText = Constantes.Form_Mep_INSERT_New_Page + My.Forms.Collector.GetStringSQL(MonSelectedItems(I_Principale)) + Constantes.Form_Mep_CheminTitreCataloguePLus + My.Forms.Collector.GetStringSQL(My.Forms.Collector.ListBox_PaysAlbum.Text) + Constantes.Form_Mep_AndCatNumPage2 + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Items(CPT_Deplacement))) + Constantes.Form_Mep_FinOrderNumPage
				End If

				' The first column of a returned row is the key of a row for this text already on
				' the target page; if one exists it is updated, otherwise a new row is inserted.
				Dim RqLocal As OleDbDataReader = RequeteBdO.ExecuteReader
				If RqLocal.HasRows Then
					RqLocal.Read()
					My.Forms.Collector.Clef_Max = RqLocal.GetValue(0)

					RqLocal.Close()
					' Leaves only the text being copied selected while its row is written.
					Liste_Textes.ClearSelected()
					Liste_Textes.SelectedIndex = MonSelectedIndex(I_Principale)
					' This string is built the same way as in the insert branch below, and as
					' the window's other writers (MiseEnPage.4 and .6) build a text's style: size,
					' the size tag, one marker per checked mode, the colour code, the tag again and
					' the alignment code last (MiseEnPage.3 reads the size before the tag and the
					' alignment from the last character). Both must stay identical.
					Dim Chaine_Info As String = ComboBox_Taille.SelectedItem + Constantes.Form_Mep_Px
					If cbGras.Checked = True Then Chaine_Info &= Constantes.Form_Mep_Stamp
					If cbItalique.Checked = True Then Chaine_Info &= Constantes.Form_Mep_0
					If cbSouligné.Checked = True Then Chaine_Info &= Constantes.Form_Mep_Ms
					Chaine_Info += My.Forms.Collector.WriteCouleur(ListBox_Couleur.SelectedItem)
					Chaine_Info &= Constantes.Form_Mep_Px
					If cbGauche.Checked = True Then Chaine_Info &= Constantes.Form_Mep_AlignG
					If cbCentre.Checked = True Then Chaine_Info &= Constantes.Form_Mep_AlignC
					If cbDroite.Checked = True Then Chaine_Info &= Constantes.Form_Mep_AlignD
					' End Using disposes the Collector connection, so it cannot be reused; a fresh
					' one is created at the end of each pass. Connection is assigned to the shared
					' command before Transaction so that the transaction belongs to its
					' connection.
					Using My.Forms.Collector.BddTimbres
						My.Forms.Collector.ConnectBddTimbres = My.Forms.Collector.BddTimbres.BeginTransaction
						My.Forms.Collector.RequeteBddTimbres.Connection = My.Forms.Collector.BddTimbres
						My.Forms.Collector.RequeteBddTimbres.Transaction = My.Forms.Collector.ConnectBddTimbres

						' Overwrites the existing row's text, page number, position and style,
						' keyed by Clef_Max.
						My.Forms.Collector.RequeteBddTimbres.CommandText = Constantes.Form_Mep_UPDATE_Insert_New_Page_Title + My.Forms.Collector.GetStringSQL(TextBox_Texte.Text) + Constantes.Form_Mep_UPDATE_1_SET_Num_page + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Items.Item(CPT_Deplacement))) + Constantes.Form_Mep_UPDATE_2_SET_LgOng + My.Forms.Collector.GetStringSQL(TextBox_XYTexte.Text) + Constantes.Form_Mep_UPDATE_3_SET_NomPage + My.Forms.Collector.GetStringSQL(Chaine_Info) + Constantes.Form_Mep_UPDATE_4_WHERE_Num + Str(My.Forms.Collector.Clef_Max)

						My.Forms.Collector.RequeteBddTimbres.ExecuteNonQuery()
						My.Forms.Collector.ConnectBddTimbres.Commit()
						My.Forms.Collector.BddTimbres.Close()
					End Using
				Else
					' No matching row: the new key is one more than the value returned, or 1 when
					' that value is null, so a result of 41 gives 42.
					Dim RecupNumPage As OleDbCommand = My.Forms.Collector.BddTimbres.CreateCommand
					RecupNumPage.CommandText = Constantes.Form_Mep_SELECT_Num_Insert_New_Page
					Dim RqLocal0 As OleDbDataReader = RecupNumPage.ExecuteReader
					RqLocal0.Read()
					If IsDBNull(RqLocal0.GetValue(0)) Then
						My.Forms.Collector.Clef_Max = 1
					Else
						My.Forms.Collector.Clef_Max = RqLocal0.GetValue(0) + 1
					End If
					RqLocal0.Close()
					Liste_Textes.ClearSelected()
					Liste_Textes.SelectedIndex = MonSelectedIndex(I_Principale)
					' Champ slots stage the insert's values: 1 the text, 2 the album or catalogue
					' type, 3 the style, 4 the text box, 11 and 20 the country or category fields,
					' 18 a fixed type, 19 the position, 21 the target page.
					My.Forms.Collector.Champ(1) = MonSelectedItems(I_Principale)
					If My.Forms.Collector.Liste_Pays.Items.IndexOf(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem) <> -1 Then
						My.Forms.Collector.Champ(2) = Constantes.Form_Mep_Champ2_TypeAlbum
					End If
					If My.Forms.Collector.Liste_Lots_Thèmes.Items.IndexOf(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem) <> -1 Then
						My.Forms.Collector.Champ(2) = Constantes.Form_Mep_Champ2_TypeCatalogue
					End If

					If My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Constantes.Form_Mep_ClassPays Or My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Constantes.Form_FRM_inv_mode_clas Then
						My.Forms.Collector.Champ(2) = Constantes.Form_Mep_Champ2_TypeCatalogue
					End If
					Dim Chaine_Info As String = ComboBox_Taille.SelectedItem + Constantes.Form_Mep_Px
					If cbGras.Checked = True Then Chaine_Info &= Constantes.Form_Mep_Stamp
					If cbItalique.Checked = True Then Chaine_Info &= Constantes.Form_Mep_0
					If cbSouligné.Checked = True Then Chaine_Info &= Constantes.Form_Mep_Ms
					Chaine_Info += My.Forms.Collector.WriteCouleur(ListBox_Couleur.SelectedItem)
					Chaine_Info &= Constantes.Form_Mep_Px
					If cbGauche.Checked = True Then Chaine_Info &= Constantes.Form_Mep_AlignG
					If cbCentre.Checked = True Then Chaine_Info &= Constantes.Form_Mep_AlignC
					If cbDroite.Checked = True Then Chaine_Info &= Constantes.Form_Mep_AlignD
					My.Forms.Collector.Champ(3) = My.Forms.Collector.GetStringSQL(Chaine_Info)
					My.Forms.Collector.Champ(4) = My.Forms.Collector.GetStringSQL(TextBox_Texte.Text)
					' Champ(11) and Champ(20) end up as: country album, GetStringPays and
					' Form_Mep_IncPage; lot or theme, both GetStringPays; class value, both the
					' item wrapped in Form_Mep_PagesCat; anything else, both Form_Mep_IncPage.
					If My.Forms.Collector.Liste_Pays.Items.IndexOf(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem) <> -1 Then
						My.Forms.Collector.Champ(11) = My.Forms.Collector.GetStringPays(CStr(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem))
					Else
						My.Forms.Collector.Champ(11) = Constantes.Form_Mep_IncPage
					End If
					My.Forms.Collector.Champ(18) = My.Forms.Collector.GetStringSQL(Constantes.Form_Mep_Champ18_TypeOng)
					My.Forms.Collector.Champ(19) = My.Forms.Collector.GetStringSQL(TextBox_XYTexte.Text)
					If My.Forms.Collector.Liste_Lots_Thèmes.Items.IndexOf(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem) <> -1 Then
						My.Forms.Collector.Champ(20) = My.Forms.Collector.GetStringPays(CStr(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem))
						My.Forms.Collector.Champ(11) = My.Forms.Collector.GetStringPays(CStr(My.Forms.Collector.ListBox_PaysAlbum.SelectedItem))
					ElseIf My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Constantes.Form_Mep_ClassPays Or My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Constantes.Form_FRM_inv_mode_clas Then
						My.Forms.Collector.Champ(20) = Constantes.Form_Mep_PagesCat + My.Forms.Collector.ListBox_PaysAlbum.SelectedItem + Constantes.Form_Mep_PagesCat
						My.Forms.Collector.Champ(11) = Constantes.Form_Mep_PagesCat + My.Forms.Collector.ListBox_PaysAlbum.SelectedItem + Constantes.Form_Mep_PagesCat
					Else
						My.Forms.Collector.Champ(20) = Constantes.Form_Mep_IncPage
					End If
					My.Forms.Collector.Champ(21) = My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Items.Item(CPT_Deplacement)))

					Using My.Forms.Collector.BddTimbres
						My.Forms.Collector.ConnectBddTimbres = My.Forms.Collector.BddTimbres.BeginTransaction
						My.Forms.Collector.RequeteBddTimbres.Connection = My.Forms.Collector.BddTimbres
						My.Forms.Collector.RequeteBddTimbres.Transaction = My.Forms.Collector.ConnectBddTimbres

						' Values are written in the order key, 1, 2, 3, 4, 11, 19, 18, 20, 21; 19
						' precedes 18 here, so reordering must follow the separator constants
						' between them.
						My.Forms.Collector.RequeteBddTimbres.CommandText = Constantes.Form_Mep_INSERT_Insert_New_Page & Str(My.Forms.Collector.Clef_Max) & Constantes.Form_Mep_Virg & My.Forms.Collector.Champ(1) & Constantes.Form_Mep_Pt_Virg2 & My.Forms.Collector.Champ(2) & Constantes.Form_Mep_Pt_Virg & My.Forms.Collector.Champ(3) & Constantes.Form_Mep_Virg_Pt_Virg & My.Forms.Collector.Champ(4) & Constantes.Form_Mep_Pt_Virg & My.Forms.Collector.Champ(11) & Constantes.Form_Mep_Virg_Pt_Virg2 & My.Forms.Collector.Champ(19) & Constantes.Form_Mep_Pt_Virg & My.Forms.Collector.Champ(18) & Constantes.Form_Mep_Pt_Virg & My.Forms.Collector.Champ(20) & Constantes.Form_Mep_Pt_Virg & My.Forms.Collector.Champ(21) & Constantes.Form_Mep_End_INSERT

						My.Forms.Collector.RequeteBddTimbres.ExecuteNonQuery()
						My.Forms.Collector.ConnectBddTimbres.Commit()
						My.Forms.Collector.BddTimbres.Close()


					End Using
				End If
				' In the insert branch this closes the lookup reader; in the update branch it was
				' already closed and a second Close has no effect.
				RqLocal.Close()
				' Replaces the connection disposed by Using so the next pass and the rest of
				' Collector have an open connection.
				My.Forms.Collector.BddTimbres = New OleDbConnection(Constantes.Connexion_Timbres)
				My.Forms.Collector.BddTimbres.Open()
			Next
		End If

	End Sub


	''' <summary>
	''' Same hover behaviour as RecupText, with the hint for the copy button.
	''' </summary>
	Private Sub RecupText2(ByVal e As System.Object, ByVal o As System.EventArgs) Handles Bouton_CopieTexte.MouseEnter
		My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
		Label_ErreurTexte.Text = Constantes.Form_Mep_FRM_Mep_TexteAlbum_GotFocus2

	End Sub
End Class
