Imports System.Data.Oledb
Imports ICSharpCode.SharpZipLib.Zip
Imports System.DirectoryServices
Imports Microsoft.Office.Interop
Partial Public Class MiseEnPage
    Inherits System.Windows.Forms.Form

#Region "Evènements OnClick, OnChange... des objets graphiques"

    ''' <summary>
    ''' Saves the edited text entry or the moved stamp position, then reloads the data and redraws
    ''' the album. Bouton_NvText_EnregText_Click also calls it directly with Nothing arguments, once
    ''' for each selected item, after it has rewritten TextBox_XYTexte. An enabled TextBox_Texte
    ''' means a text entry is being edited; a disabled one means a stamp position is being saved.
    ''' </summary>
    Sub Bouton_ModTexte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bouton_ModTexte.Click

        Dim Choix_Ref As Object
        Dim Position As String
        Dim Texte As String
        Dim Adresse_Temp As Object
        Dim Requete As OleDbCommand
        Dim Enreg As OleDbDataReader
        Dim Cpt As Integer

        ' When Collector.CptTextes equals 1 the handler returns at once, and neither branch below
        ' runs.
        If My.Forms.Collector.CptTextes = 1 Then Exit Sub

        ' A text must be selected. Collector.Textes is indexed from 1, so list position i maps to
        ' row i + 1.
        If Liste_Textes.SelectedIndex <> -1 AndAlso TextBox_Texte.Enabled Then

            ' Column 0 of Textes holds the record identifier, filled from column 0 of the SELECT
            ' further down. It is appended last to the UPDATE through Str.
            Position = My.Forms.Collector.Textes(Liste_Textes.SelectedIndex + 1, 0)
            ' The country combo text is kept here and written back at the end of this branch,
            ' after AfficheHTML has run.
            Adresse_Temp = My.Forms.Collector.ComboBox_Pays.Text
            ' *****************************************************************************************************
            Texte = ComboBox_Taille.SelectedItem + fPosition()

            ' The stored formatting string is built in a fixed order: size item, fPosition, one
            ' fragment per checked style box, colour, fPosition again, then the alignment
            ' fragments. The saved value depends on this order.
            If cbGras.Checked = True Then
                Texte = Texte & fEspace()
            End If

            If cbItalique.Checked = True Then
                Texte = Texte & fCentrer()
            End If

            If cbSouligné.Checked = True Then
                Texte = Texte & Dsn_Impr_Txt()
            End If

            Texte = Texte + My.Forms.Collector.WriteCouleur(ListBox_Couleur.SelectedItem)
            Texte = Texte & fPosition()

            ' The three alignment boxes are tested separately, so several fragments are appended
            ' when several boxes are checked.
            If cbGauche.Checked = True Then Texte = Texte & fStyleNormal()
            If cbCentre.Checked = True Then Texte = Texte & fStyleItalique()
            If cbDroite.Checked = True Then Texte = Texte & fStyleGras()

            ' The Using block disposes the shared Collector.BddTimbres connection when it ends.
            ' That is why a new connection is created and opened right after it.
            Using My.Forms.Collector.BddTimbres
                ' The transaction is attached to the shared command before it runs, and the Commit
                ' below makes the update permanent.
                My.Forms.Collector.ConnectBddTimbres = My.Forms.Collector.BddTimbres.BeginTransaction

                My.Forms.Collector.RequeteBddTimbres.Connection = My.Forms.Collector.BddTimbres
                My.Forms.Collector.RequeteBddTimbres.Transaction = My.Forms.Collector.ConnectBddTimbres

                ' The UPDATE text depends on where SauvePaysLotAlbum is found. In Liste_Pays it
                ' uses the fNomText and fPaysText pieces; in Liste_Lots_Thèmes it uses the fNomDsn
                ' and fPaysDsn pieces. If several tests match, the last assignment wins; if none
                ' matches, the shared command keeps its previous text.
                If My.Forms.Collector.Liste_Pays.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum) <> -1 Then
                    My.Forms.Collector.RequeteBddTimbres.CommandText = fUPDATEtblTextes() + Liste_Textes.Text + fNomText() + My.Forms.Collector.GetStringSQL(TextBox_Texte.Text) + fTypeText() + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) + fSuiteText() + My.Forms.Collector.GetStringSQL(TextBox_XYTexte.Text) + fPaysText() + My.Forms.Collector.GetStringPays(My.Forms.Collector.Choix_Pays_Lots) + fFicTexts() + My.Forms.Collector.GetStringSQL(Texte) + fPosText() + Str(Position)
                End If

                ' dans TblTextes on met eventuellement le pays
                If My.Forms.Collector.Liste_Lots_Thèmes.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum) <> -1 Then
                    My.Forms.Collector.RequeteBddTimbres.CommandText = fUPDATEtblTextes() + Liste_Textes.Text + fNomDsn() + My.Forms.Collector.GetStringSQL(TextBox_Texte.Text) + fTypeText() + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) + fSuiteText() + My.Forms.Collector.GetStringSQL(TextBox_XYTexte.Text) + fPaysDsn() + My.Forms.Collector.GetStringPays(My.Forms.Collector.Choix_Pays_Lots) + fFicTexts() + My.Forms.Collector.GetStringSQL(Texte) + fPosText() + Str(Position)
                End If

                ' dans TblTextes on met eventuellement le pays
                If My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = ValChoixPays Or My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = ValChoixLot Then
                    ' When the album list shows ValChoixPays or ValChoixLot, the Dsn form is used
                    ' whatever the two tests above found.
                    My.Forms.Collector.RequeteBddTimbres.CommandText = fUPDATEtblTextes() + Liste_Textes.Text + fNomDsn() + My.Forms.Collector.GetStringSQL(TextBox_Texte.Text) + fTypeText() + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) + fSuiteText() + My.Forms.Collector.GetStringSQL(TextBox_XYTexte.Text) + fPaysDsn() + My.Forms.Collector.GetStringPays(My.Forms.Collector.Choix_Pays_Lots) + fFicTexts() + My.Forms.Collector.GetStringSQL(Texte) + fPosText() + Str(Position)
                End If

                My.Forms.Collector.RequeteBddTimbres.ExecuteNonQuery()

                My.Forms.Collector.ConnectBddTimbres.Commit()
                My.Forms.Collector.BddTimbres.Close()
            End Using

            ' **************************************************  PARTIE 2 ***************************************************

            My.Forms.Collector.BddTimbres = New OleDbConnection(fBDD())
            ' The connection must be open again here, both for the SELECT below and because
            ' BeginTransaction on the next call needs an open connection.
            My.Forms.Collector.BddTimbres.Open()

            Requete = My.Forms.Collector.BddTimbres.CreateCommand
            ' The SELECT text goes through the same three tests as the UPDATE, with
            ' SauvePaysLotAlbum and the trimmed page name as values.
            If My.Forms.Collector.Liste_Pays.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum) <> -1 Then
                Requete.CommandText = fSELECTtblTextes() + My.Forms.Collector.GetStringSQL(My.Forms.Collector.SauvePaysLotAlbum) + fOuPaysText() + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) + fIDTexte()
            End If

            ' dans TblTextes on met eventuellement le pays
            If My.Forms.Collector.Liste_Lots_Thèmes.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum) <> -1 Then
                Requete.CommandText = fSELECTtblDsn() + My.Forms.Collector.GetStringSQL(My.Forms.Collector.SauvePaysLotAlbum) + fSuiteDsn() + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) + fIDTexte()
            End If

            ' dans TblTextes on met eventuellement le pays
            If My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = ValChoixPays Or My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = ValChoixLot Then
                Requete.CommandText = fSELECTtblDsn() + My.Forms.Collector.GetStringSQL(My.Forms.Collector.SauvePaysLotAlbum) + fSuiteDsn() + My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) + fIDTexte()
            End If

            ' Columns read are 0 for the identifier, 1 for the name shown in the list, and 2 to 4
            ' for optional values. NULL values in 2 to 4 are stored as vbNullString.
            Enreg = Requete.ExecuteReader()

            ' Clearing before the loop keeps list position i - 1 aligned with Textes row i.
            Liste_Textes.Items.Clear()

            While Enreg.Read() = True
                ' Cpt starts at 0, so the first row goes to index 1. Rows beyond Cpt left from an
                ' earlier, longer load are not cleared.
                Cpt = Cpt + 1
                Liste_Textes.Items.Add(Enreg.GetString(1))

                My.Forms.Collector.Textes(Cpt, 0) = Enreg.GetValue(0)
                My.Forms.Collector.Textes(Cpt, 1) = Enreg.GetString(1)

                If Not IsDBNull(Enreg.GetValue(2)) Then
                    My.Forms.Collector.Textes(Cpt, 2) = Enreg.GetValue(2)
                Else
                    My.Forms.Collector.Textes(Cpt, 2) = vbNullString
                End If

                If Not IsDBNull(Enreg.GetValue(3)) Then
                    My.Forms.Collector.Textes(Cpt, 3) = Enreg.GetValue(3)
                Else
                    My.Forms.Collector.Textes(Cpt, 3) = vbNullString
                End If

                If Not IsDBNull(Enreg.GetValue(4)) Then
                    My.Forms.Collector.Textes(Cpt, 4) = Enreg.GetValue(4)
                Else
                    My.Forms.Collector.Textes(Cpt, 4) = vbNullString
                End If
            End While

            Enreg.Close()

            ' TextBox_XYTexte holds two values joined by fSeparateurTxt, and Choix_Ref is the
            ' separator position. Up to 20 characters after it decide DeplacerWeb. For example,
            ' "40<sep>180" gives 180 > 150, so True, while "40<sep>90" or a non-numeric tail gives
            ' False. Without a separator, Choix_Ref is 0 and the whole text is tested.
            Choix_Ref = InStr(1, TextBox_XYTexte.Text, fSeparateurTxt(), CompareMethod.Binary)

            ' on magouille le texte si nécéssaire
            If IsNumeric(Mid(TextBox_XYTexte.Text, Choix_Ref + 1, 20)) AndAlso CInt(Mid(TextBox_XYTexte.Text, Choix_Ref + 1, 20)) > 150 Then
                My.Forms.Collector.DeplacerWeb = True
            Else
                My.Forms.Collector.DeplacerWeb = False
            End If

            ' Both inputs are emptied before the redisplay, so the next edit starts blank.
            TextBox_XYTexte.Text = vbNullString
            TextBox_Texte.Text = vbNullString

            ' on affiche l'album
            My.Forms.Collector.AfficheHTML()

            ' This reselects the entry named Collector.Choix_Texte. IndexOf returns -1 when that
            ' name is absent, which leaves nothing selected.
            Liste_Textes.SelectedIndex = Liste_Textes.Items.IndexOf(My.Forms.Collector.Choix_Texte)

            My.Forms.Collector.ComboBox_Pays.Text = Adresse_Temp
        End If

        ' The stamp key is read even after the text branch has run. Clef_Timbre is indexed from 1,
        ' with column 0 for the key and column 1 for the position. With no stamp selected,
        ' SelectedIndex is -1, so row 0 is read.
        Dim LaCle As String = My.Forms.Collector.Clef_Timbre(Liste_Timbres_Page.SelectedIndex + 1, 0)

        If TextBox_Texte.Enabled = False Then

            Using My.Forms.Collector.BddTimbres
                My.Forms.Collector.ConnectBddTimbres = My.Forms.Collector.BddTimbres.BeginTransaction

                My.Forms.Collector.RequeteBddTimbres.Connection = My.Forms.Collector.BddTimbres
                My.Forms.Collector.RequeteBddTimbres.Transaction = My.Forms.Collector.ConnectBddTimbres

                ' The position text is inserted as typed, followed by fPositiontxt and the key
                ' through Str.
                My.Forms.Collector.RequeteBddTimbres.CommandText = fUPDATETblImages() & TextBox_XYTexte.Text & fPositiontxt() & Str(LaCle)
                My.Forms.Collector.RequeteBddTimbres.ExecuteNonQuery()

                My.Forms.Collector.ConnectBddTimbres.Commit()
                My.Forms.Collector.BddTimbres.Close()
            End Using

            My.Forms.Collector.BddTimbres = New OleDbConnection(fBDD())
            My.Forms.Collector.BddTimbres.Open()

            ' The in-memory position is kept in step with the value just saved.
            My.Forms.Collector.Clef_Timbre(Liste_Timbres_Page.SelectedIndex + 1, 1) = TextBox_XYTexte.Text

            ' ComboBox_Numero3 is set to the new position only when Catal_Collec is 0. The album's
            ' selected country or lot must also equal Choix_Pays or Choix_Lot, and the selected
            ' stamp must equal Choix_Référence.
            If My.Forms.Collector.Catal_Collec = 0 Then

                ' on magouille le texte si nécéssaire
                If My.Forms.Collector.Choix_Pays = My.Forms.Collector.ListBox_PaysAlbum.SelectedItem And My.Forms.Collector.Choix_Référence = Liste_Timbres_Page.SelectedItem Then
                    My.Forms.Collector.ComboBox_Numero3.Text = TextBox_XYTexte.Text
                End If

                If My.Forms.Collector.Choix_Lot = My.Forms.Collector.ListBox_PaysAlbum.SelectedItem And My.Forms.Collector.Choix_Référence = Liste_Timbres_Page.SelectedItem Then
                    My.Forms.Collector.ComboBox_Numero3.Text = TextBox_XYTexte.Text
                End If
            End If

            ' The same DeplacerWeb rule as in the text branch applies to the stamp position.
            Choix_Ref = InStr(1, TextBox_XYTexte.Text, fSeparateurTxt(), CompareMethod.Binary)

            ' on magouille le texte si nécéssaire
            If IsNumeric(Mid(TextBox_XYTexte.Text, Choix_Ref + 1, 20)) AndAlso CInt(Mid(TextBox_XYTexte.Text, Choix_Ref + 1, 20)) > 150 Then
                My.Forms.Collector.DeplacerWeb = True
            Else
                My.Forms.Collector.DeplacerWeb = False
            End If

            ' on affiche l'album
            My.Forms.Collector.AfficheHTML()
        End If

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This handler runs on MouseEnter of Bouton_ModTexte. It saves the current message in
    ''' TexteAlbum_Temp and shows AsscDfSansTitre in its place.
    ''' </summary>
    Private Sub Bouton_ModTexte_Vider_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bouton_ModTexte.MouseEnter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = AsscDfSansTitre()
    End Sub

    ''' <summary>
    ''' This handler runs when TextBox_Prochain loses focus. A name that lacks the AsscDfCATXX
    ''' prefix, is not 8 characters long, or ends in something other than a non-negative number is
    ''' replaced. The new name is AsscDfCATXX plus the last list entry's final two digits plus 1,
    ''' formatted with AsscDfformat, so a last entry ending "07" yields 8. Liste_Textes must not be
    ''' empty and its last entry must end in digits.
    ''' </summary>
    Private Sub Bouton_ModTexte_SupprText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_Prochain.Leave
        ' **************************************************************************************************
        ' ** On détermine qu'elle est l'indice le plus élevé du nom de cet album
        ' **************************************************************************************************
        If Microsoft.VisualBasic.Left(TextBox_Prochain.Text, 6) <> AsscDfCATXX() Or Not TextBox_Prochain.Text.Length = 8 Then
            TextBox_Prochain.Text = AsscDfCATXX() &
            Format((CInt(Microsoft.VisualBasic.Right(CStr(Liste_Textes.Items(Liste_Textes.Items.Count - 1)), 2)) + 1), AsscDfformat())
        End If

        If Not IsNumeric(Microsoft.VisualBasic.Right(TextBox_Prochain.Text, 2)) OrElse CInt(Microsoft.VisualBasic.Right(TextBox_Prochain.Text, 2)) < 0 Then
            TextBox_Prochain.Text = AsscDfCATXX() &
            Format((CInt(Microsoft.VisualBasic.Right(CStr(Liste_Textes.Items(Liste_Textes.Items.Count - 1)), 2)) + 1), AsscDfformat())
        End If

        ' This puts back the message saved when the box was entered.
        Label_ErreurTexte.Text = My.Forms.Collector.TexteAlbum_Temp

    End Sub

    ''' <summary>
    ''' On Enter, the current message is saved and AsscDfNvTexte is shown; the Leave handler
    ''' restores the saved message.
    ''' </summary>
    Private Sub Bouton_NvText_Vider_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_Prochain.Enter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = AsscDfNvTexte()
    End Sub

    ''' <summary>
    ''' This handler runs on click of PictureAlignGauche. It gives every selected item the smallest
    ''' first coordinate found among them, keeping each item's own second part. It works on stamps
    ''' when any stamp is selected, otherwise on texts.
    ''' </summary>
    Private Sub Bouton_NvText_EnregText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PictureAlignGauche.Click
        Dim Position_Dbt As String
        Dim Position_Dbt_Lot As Object
        Dim Position_Dbt_Album As String

        Dim Nb_Elt_Selec As Object
        Dim Elt_Sel() As Integer
        Dim Pos_Ref() As Integer
        Dim Index_Dbt As Object
        Dim Index_Index As Object
        Dim Choix_Ref As Object

        If TextBox_XYTexte.Text = vbNullString Then Exit Sub

        If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
            ' The stamp selection takes priority; the text selection is used only when no stamp is
            ' selected.
            Nb_Elt_Selec = Liste_Timbres_Page.SelectedItems.Count
        Else
            Nb_Elt_Selec = Liste_Textes.SelectedItems.Count
        End If

        ' dimensionn des tableaux de stockage
        ReDim Elt_Sel(Nb_Elt_Selec)

        ' Pos_Ref(0) holds the running minimum and starts at 300, so values above 300 never win.
        ' For example, 120, 85 and 200 give 85, and if every value exceeds 300, every item gets
        ' 300.
        ReDim Pos_Ref(Nb_Elt_Selec)
        Pos_Ref(0) = 300

        ' on stocke les positions
        For Index_Dbt = 1 To Nb_Elt_Selec Step 1
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                ' The indices are copied first, because the loops below clear and reset the
                ' selection, which changes SelectedIndices.
                Elt_Sel(Index_Dbt) = Liste_Timbres_Page.SelectedIndices(Index_Dbt - 1)
            Else
                Elt_Sel(Index_Dbt) = Liste_Textes.SelectedIndices(Index_Dbt - 1)
            End If
        Next

        For Index_Index = 1 To Nb_Elt_Selec Step 1
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                ' Each item is selected alone, and TextBox_XYTexte is read right after as that
                ' item's position.
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedIndex = Elt_Sel(Index_Index)
            Else
                Liste_Textes.ClearSelected()
                Liste_Textes.SelectedIndex = Elt_Sel(Index_Index)
            End If

            Choix_Ref = InStr(1, TextBox_XYTexte.Text, fSeparateurTxt(), CompareMethod.Binary)

            ' The first coordinate comes before the separator. Without a separator, Pos_Ref keeps
            ' the 0 set by ReDim, and that 0 then becomes the minimum.
            If Choix_Ref > 0 Then
                Position_Dbt = Mid(TextBox_XYTexte.Text, 1, Choix_Ref - 1)
                Position_Dbt_Lot = Mid(TextBox_XYTexte.Text, Choix_Ref + 1, 20)
                Pos_Ref(Index_Index) = CInt(Position_Dbt)
            End If
        Next

        For Index_Dbt = 1 To Nb_Elt_Selec Step 1
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.SelectedIndex = Elt_Sel(Index_Dbt)
            Else
                Liste_Textes.SelectedIndex = Elt_Sel(Index_Dbt)
            End If

            ' This loop only lowers Pos_Ref(0) to the smallest stored first coordinate.
            If Pos_Ref(Index_Dbt) < Pos_Ref(0) Then Pos_Ref(0) = Pos_Ref(Index_Dbt)
        Next

        For Index_Index = 1 To Nb_Elt_Selec Step 1
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedIndex = Elt_Sel(Index_Index)
            Else
                Liste_Textes.ClearSelected()
                Liste_Textes.SelectedIndex = Elt_Sel(Index_Index)
            End If

            Choix_Ref = InStr(1, TextBox_XYTexte.Text, fSeparateurTxt(), CompareMethod.Binary)

            ' fSansTitre is the second part used when the item's text has no separator.
            Position_Dbt_Album = fSansTitre()

            If Choix_Ref > 0 Then
                Position_Dbt = Mid(TextBox_XYTexte.Text, 1, Choix_Ref - 1)
                Position_Dbt_Album = Mid(TextBox_XYTexte.Text, Choix_Ref + 1, 20)
            End If

            ' The text is rewritten as the minimum, the separator and the item's own second part,
            ' then saved through Bouton_ModTexte_Click. For example, "120<sep>40" with a minimum
            ' of 85 becomes "85<sep>40".
            TextBox_XYTexte.Text = Pos_Ref(0) & fSeparateurTxt() & Position_Dbt_Album
            Bouton_ModTexte_Click(Nothing, Nothing)
        Next

        ' on réinitialise la sélection à ce qu'elle était
        For Index_Dbt = 1 To Nb_Elt_Selec Step 1
            ' Because ClearSelected is not called here, each saved index is set in turn.
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.SelectedIndex = Elt_Sel(Index_Dbt)
            Else
                Liste_Textes.SelectedIndex = Elt_Sel(Index_Dbt)
            End If
        Next

        ' Clearing both values stops the message saved on MouseEnter from returning later.
        Label_ErreurTexte.Text = vbNullString
        My.Forms.Collector.TexteAlbum_Temp = vbNullString
    End Sub

    ''' <summary>
    ''' On MouseEnter of PictureAlignGauche, the current message is saved and AsscDfAnnulTexte is
    ''' shown; a click clears both afterwards.
    ''' </summary>
    Private Sub Bouton_NvText_AnnulText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PictureAlignGauche.MouseEnter
        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = AsscDfAnnulTexte()
    End Sub

#End Region

End Class
