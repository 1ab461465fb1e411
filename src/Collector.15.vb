' Loads the catalogue record picked in Liste_Timbres into the form's fiche, and mirrors that pick
' into the list of the tab chosen by 뀭꿿. The handler takes the record id from parallel key list
' boxes and reads the record through Reader01. While Reader01 is still open, it runs a second
' query through sql02 for the collection, mancoliste or dispoliste quantities. Fields are copied
' into controls with DBNull fallbacks, prices are formatted by size, and the picture box is sized
' from the stored dimensions. The black-and-white digit goes to AffectationCouleurs, which shares
' the eleven fiche cases of Cases_Fiche with Initialise_Controles.
Imports Microsoft.Office.Interop
Imports System.Math
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.DBNull
Imports System.Convert

Partial Public Class Collector
    Inherits Form

    ''' <summary>
    ''' When True, the handler leaves the visibility of the three panels as it is; it is set back to
    ''' False at the end of each full run, so the freeze lasts for a single selection change.
    ''' </summary>
    Dim AffichageFigé As Boolean
    ''' <summary>
    ''' Key of the picked stamp, taken from ListBox_Clés_Timbres; IdLotMC and IdLotEVT hold the
    ''' matching keys from the mancoliste and dispoliste key lists, and the quantity queries below
    ''' use them.
    ''' </summary>
    Dim IdVignette As Object
    Dim IdLotMC As Object
    Dim IdLotEVT As Object
    ''' <summary>
    ''' Seventh character of the quality string from the last quantity query that ran; it is reset
    ''' for each record and handed to AffectationCouleurs.
    ''' </summary>
    Dim Valeur_Noire As String
    ''' <summary>
    ''' Both bitmaps are disposed before a new record is loaded, so nothing from the previous stamp
    ''' stays held.
    ''' </summary>
    Dim ImageTimbreZoom As Bitmap
    Dim ImageTimbreCopie As Bitmap
    ''' <summary>
    ''' Built from Dossier_Appli, the category shown in ComboBox_Pays and the trimmed reference; the
    ''' loupe and print paths start out equal to it.
    ''' </summary>
    Dim Chemin_Image As String
    Dim Chemin_Image_Loupe As String
    Dim Chemin_Image_Impression As String
    Dim Chemin_Image_Alt As String

    '****************************************************************************************************
    '**************************************** OBJET NUMERO SELECTIONNE **************************************
    '****************************************************************************************************
    Private Sub Objets_pour_vignette_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Liste_Timbres.SelectedIndexChanged

        'Mémorisation de l'objet sélectionné
        뀭뀚 = False
        뀭꿑 = 0
        ' While Dezoom is True the whole handler does nothing; it is set below while the handler
        ' changes selections in other lists, which can raise selection events.
        If Dezoom = False Then
            Dim n As Object = 0
            ' The selection is mirrored only when Catal_Collec is 0; it is set back to 0 further
            ' down, so a nonzero value skips the mirroring once.
            If Catal_Collec = 0 Then
                Dim nbr As Object
                Dim objet() As Object
                Dim compteur, selectionTEMP As Integer

                Dezoom = True

                ' With no item picked, nbr is -1, objet becomes an empty array, both loops are
                ' skipped and n stays 0.
                nbr = Liste_Timbres.SelectedItems.Count - 1

                ReDim objet(nbr)

                For selectionTEMP = 0 To nbr
                    ' ListBox_Clés_Timbres runs parallel to Liste_Timbres: the id at a
                    ' given index belongs to the item at the same index, so both lists must keep
                    ' the same order and count.
                    objet(selectionTEMP) = ListBox_Clés_Timbres.Items(Liste_Timbres.SelectedIndices(selectionTEMP))
                    ' n and IdVignette receive objet(0) on every pass, so they end up holding the
                    ' key of the first picked item; for picks at indices 2, 5 and 7 that is the
                    ' key at index 2.
                    n = objet(0)
                    IdVignette = objet(0)
                Next


                Select Case 뀭꿿
                    ' Matching in the collection tab goes by id through the key list. In a
                    ' multi-select list each assignment to SelectedIndex adds to the selection,
                    ' while in a single-select list the last match wins.
                    Case a.f.꿒꿋
                        Liste_Timbres2.ClearSelected()
                        For compteur = 0 To nbr
                            Dim nlx As Object
                            ' ListBox_Clés_Collection runs parallel to Liste_Timbres2. An id
                            ' missing from it gives -1 and is skipped.
                            nlx = ListBox_Clés_Collection.Items.IndexOf(objet(compteur))
                            If nlx <> -1 Then
                                Liste_Timbres2.SelectedIndex = nlx
                            End If
                        Next
                    Case a.f.꿒뀒
                        ' The mancoliste and dispoliste tabs are matched by the displayed item,
                        ' not by id, so two entries with the same text are not told apart.
                        ListBox_Mancoliste.ClearSelected()
                        For compteur = 0 To nbr
                            ListBox_Mancoliste.SelectedItem = Liste_Timbres.SelectedItems.Item(compteur)
                        Next
                    Case a.f.뀓
                        ListBox_Dispoliste.ClearSelected()
                        For compteur = 0 To nbr
                            ListBox_Dispoliste.SelectedItem = Liste_Timbres.SelectedItems.Item(compteur)
                        Next
                End Select

                ' Cleared only after all mirrored selections are set, so events raised by those
                ' changes do not re-run this handler.
                Dezoom = False
            End If

            ' The current filter values are copied into the shared Choix_ fields before the record
            ' is read.
            Choix_Pays = CStr(Liste_Pays.SelectedItem)
            Choix_Lot = Liste_Lots_Thèmes.SelectedItem
            Choix_Valeur = Liste_Années.SelectedItem
            Catal_Collec = 0

            Select Case 뀭꿿
                Case a.f.꿒꿋
                    Choix_Référence = CStr(Liste_Timbres.SelectedItem)
                    ' The active mode is read from the button's background colour. Changing
                    ' CouleurBordSelection, or the colour the button is given, changes which branch
                    ' runs.
                    If (Liste_Timbres.SelectedIndex <> -1 And Liste_Timbres2.SelectedIndex <> -1 And Bouton_C.BackColor = CouleurBordSelection) Then
                        ' In a multi-select list SelectedIndex is the lowest picked index, so this
                        ' is normally the same key as objet(0).
                        IdVignette = ListBox_Clés_Timbres.Items(Liste_Timbres.SelectedIndex)
                        n = IdVignette
                        If Liste_Timbres2.SelectedItems.Count <> 0 Then
                            Label_Catal_Collec.ForeColor = Color.DodgerBlue
                            Label_Catal_Collec.Text = a.f.뀀뀅
                            Liste_Timbres.BackColor = CouleurFond
                        Else
                            Label_Catal_Collec.ForeColor = Color.Maroon
                            Label_Catal_Collec.Text = a.f.꿦
                            Liste_Timbres.BackColor = CouleurFondAlerte
                        End If
                        ' On a one-line If, every statement after a colon belongs to Then, so all
                        ' three panel changes are skipped together when the display is frozen.
                        If AffichageFigé = False Then Panel_Mancoliste.Visible = False : Panel_Dispoliste.Visible = False : Panel_Collection.Visible = True
                        ' The collection case enables all three steps; the mancoliste and
                        ' dispoliste cases pass False as the second argument.
                        ActiverPagesEtapes(True, True, True)
                    Else
                        ' Without a selection in both lists, or with the collection button not in
                        ' its selected colour, the display type is switched, and the steps are
                        ' enabled only if Liste_Timbres still has a pick.
                        Changer_Type_Affichage(a.f.꿒뀤)
                        If Liste_Timbres.SelectedItems.Count <> 0 Then
                            ActiverPagesEtapes(True, True, True)
                        End If
                    End If
                Case a.f.꿒뀒
                    Choix_Référence = CStr(ListBox_Mancoliste.SelectedItem)
                    ' The mancoliste mode counts as active only when Bouton_M has the colour
                    ' CouleurCaseC; the dispoliste mode below checks Bouton_D against
                    ' CouleurAlerte.
                    If (ListBox_Mancoliste.SelectedIndex <> -1) And (Bouton_M.BackColor = CouleurCaseC) Then
                        ' ListBox_Clés_Mancoliste holds the ids parallel to ListBox_Mancoliste, so the same
                        ' index is used in both.
                        IdLotMC = ListBox_Clés_Mancoliste.Items.Item(ListBox_Mancoliste.SelectedIndex)
                        n = IdLotMC
                        If AffichageFigé = False Then Panel_Collection.Visible = False : Panel_Dispoliste.Visible = False : Panel_Mancoliste.Visible = True
                        Liste_Timbres.BackColor = CouleurFond
                        ActiverPagesEtapes(True, False, True)
                        Label_Collec_Manco_Dispo.Text = a.f.꿐뀕
                    Else
                        Changer_Type_Affichage(a.f.꿒뀤)
                    End If
                Case a.f.뀓
                    Choix_Référence = CStr(ListBox_Dispoliste.SelectedItem)
                    If (ListBox_Dispoliste.SelectedIndex <> -1) And Bouton_D.BackColor = CouleurAlerte Then
                        ' ListBox_Clés_Dispoliste holds the ids parallel to ListBox_Dispoliste, so the
                        ' same index is used in both.
                        IdLotEVT = ListBox_Clés_Dispoliste.Items.Item(ListBox_Dispoliste.SelectedIndex)
                        n = IdLotEVT
                        If AffichageFigé = False Then Panel_Collection.Visible = False : Panel_Mancoliste.Visible = False : Panel_Dispoliste.Visible = True
                        Liste_Timbres.BackColor = CouleurFond
                        ActiverPagesEtapes(True, False, True)
                        Label_Collec_Manco_Dispo.Text = a.f.꿐꿉
                    Else
                        Changer_Type_Affichage(a.f.꿒뀤)
                    End If
            End Select


            ' All three statements run only when Liste_Timbres has a selection.
            If Liste_Timbres.SelectedIndex <> -1 Then Bouton_Modifier.Enabled = True : Descriptif_tsr_num_Tb.BackColor = Color.Ivory : Bouton_Supprimer.Enabled = True

            ' With reference a.f.뀫 and no key, the fiche is emptied and the handler returns early.
            ' That skips the database reads and the reset of 뀭뀚 and AffichageFigé at the end.
            If Choix_Référence = a.f.뀫 And n = 0 Then Initialise_Controles() : Exit Sub


            Label_Patienter.Visible = True
            Dim sql01 As OleDb.OleDbCommand
            Dim Reader01 As OleDb.OleDbDataReader
            sql01 = BddTimbres.CreateCommand
            ' The key n is inserted as text between the two fragments of the query.
            sql01.CommandText = a.f.꿐뀒 & CStr(n) & a.f.꿐뀷
            Reader01 = sql01.ExecuteReader


            ' With no row, the fiche keeps what it showed before and only Reader01 is closed.
            If Reader01.HasRows = True Then


                Reader01.Read()
                ' Columns 1, 2, 7 and 8 are read without a DBNull check; column 1 is read again
                ' below as the reference used in the image path.
                TextBox_Numero_Timbre.Text = Reader01.GetValue(1)
                TextBox_Année.Text = Reader01.GetValue(2)
                If IsDBNull(Reader01.GetValue(11)) = False Then ComboBox_Pays.Text = Reader01.GetValue(11) Else ComboBox_Pays.Text = a.f.뀫
                If IsDBNull(Reader01.GetValue(23)) = False Then ComboBox_Lots.Text = Reader01.GetValue(23) Else ComboBox_Lots.Text = a.f.뀫  '소분류가 없을 경우

                If IsDBNull(Reader01.GetValue(5)) = False Then
                    ' Prices from 100 upward are shown without decimals, smaller ones with two;
                    ' for example 150.5 gets no decimals and 99.5 gets two. Negative amounts
                    ' appear in parentheses and digits are grouped.
                    If Val(Reader01.GetValue(5)) >= 100 Then
                        TextBox_CoteNeuf.Text = FormatCurrency(Reader01.GetValue(5), 0, TriState.UseDefault, TriState.True, TriState.True)
                    Else
                        TextBox_CoteNeuf.Text = FormatCurrency(Reader01.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
                    End If
                Else
                    TextBox_CoteNeuf.Text = a.f.뀫
                End If


                ' Same rule for the used-stamp price in column 6.
                If IsDBNull(Reader01.GetValue(6)) = False Then
                    If Val(Reader01.GetValue(6)) >= 100 Then
                        TextBox_CoteOblitere.Text = FormatCurrency(Reader01.GetValue(6), 0, TriState.UseDefault, TriState.True, TriState.True)
                    Else
                        TextBox_CoteOblitere.Text = FormatCurrency(Reader01.GetValue(6), 2, TriState.UseDefault, TriState.True, TriState.True)
                    End If
                Else
                    TextBox_CoteOblitere.Text = a.f.뀫
                End If


                If IsDBNull(Reader01.GetValue(3)) = False Then
                    TextBox_ValeurCouleur.Text = Reader01.GetValue(3)
                Else
                    TextBox_ValeurCouleur.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(4)) = False Then
                    TextBox_Description.Text = Reader01.GetValue(4)
                Else
                    TextBox_Description.Text = a.f.뀫
                End If

                '객체 문자열 길이 계산
                Label_Car_Desc.Text = TextBox_Description.Text.Length.ToString + a.f.꿐꿥


                ' 문자열 길이 줄임 버전
                Dim Separebis As Integer
                Dim Sep_8_Cpt_27 As String = a.f.뀫
                ' The value/colour text is cut to its first 40 characters, followed by
                ' Sep_8_Cpt_27, only when it is longer than 45. A text of 50 characters gives 40
                ' plus the suffix; one of 45 is kept whole with no suffix.
                Separebis = TextBox_ValeurCouleur.Text.Length
                If Separebis > 45 Then
                    Separebis = 40
                    Sep_8_Cpt_27 = a.f.꿐뀅
                End If

                ' An empty value/colour text uses a shorter layout that leaves out that part and
                ' its separators.
                If Separebis = 0 Then
                    Cpt_Info_1_Tb.Text = TextBox_Numero_Timbre.Text & a.f.꿐뀠 & TextBox_CoteNeuf.Text & a.f.꿐끁 & TextBox_CoteOblitere.Text
                Else
                    Cpt_Info_1_Tb.Text = TextBox_Numero_Timbre.Text & a.f.꿐꿊 & TextBox_ValeurCouleur.Text.Substring(0, Separebis) & Sep_8_Cpt_27 & a.f.꿐꿲 & TextBox_CoteNeuf.Text & a.f.꿐끁 & TextBox_CoteOblitere.Text

                End If

                Dim année_vignette As Integer = Reader01.GetValue(7)
                Dim trimestre_vignette As Integer = Reader01.GetValue(8)
                ' The percentage text loses each a.f.꿢꿋 and is divided by 100, so a text reading
                ' 25 gives 0.25.
                Dim base_trimestre As Double = Val(ComboBox_TauxNeufCollec.Text.Replace(a.f.꿢꿋, a.f.뀫)) / 100
                Dim base_semestre As Double = Val(ComboBox_TauxOblitCollec.Text.Replace(a.f.꿢꿋, a.f.뀫)) / 100

                Dim sql02 As OleDb.OleDbCommand
                Dim reader02 As OleDb.OleDbDataReader
                sql02 = BddTimbres.CreateCommand
                ' Reset so that a record with no quality string of seven characters does not reuse
                ' the previous record's value.
                Valeur_Noire = a.f.뀫


                ' This branch runs when the list has focus, when the stamp tab has a stamp
                ' selected, or when the list has a selection but Liste_Timbres2 has none.
                If Liste_Timbres.Focused = True Or (Liste_Timbres2.SelectedIndex <> -1 And 뀭꿿 = a.f.꿒꿋) Or (Liste_Timbres.SelectedIndex <> -1 And Liste_Timbres2.SelectedIndex = -1) Then
                    ' Quantity query for the picked stamp's key n; the mancoliste and dispoliste
                    ' branches query their own keys with another fragment.
                    sql02.CommandText = (a.f.꿐꿡 & CStr(n))
                    reader02 = sql02.ExecuteReader
                    If reader02.HasRows = True Then


                        reader02.Read()
                        ComboBox_NbTotal.Text = reader02.GetValue(0)
                        ' Column 0 is the total and column 1 the used count, so unused is the
                        ' difference: a total of 5 with 2 used gives 3.
                        ComboBox_NbNeuf.Text = CStr(Val(reader02.GetValue(0) - reader02.GetValue(1)))
                        ComboBox_NbOblitere.Text = reader02.GetValue(1)
                        TextBox_Valeur.Text = FormatCurrency(reader02.GetValue(2), 2, TriState.UseDefault, TriState.True, TriState.True)
                        TextBox_Valeur_Sauve.Text = reader02.GetValue(2)

                        'Recherche de la couleur noire
                        Dim Nbr_Couleur1 As String = reader02.GetValue(3).ToString
                        If Nbr_Couleur1.Length > 5 Then
                            ' Mid is 1-based, so the sixth character of the quality string becomes
                            ' the combo index; for a string whose sixth character is 3, item 3 is
                            ' selected. A non-digit there fails the conversion to Integer.
                            ComboBox_Qualité.SelectedIndex = Mid(Nbr_Couleur1, 6, 1)
                            TextBox_Qualité_Sauve.Text = Nbr_Couleur1
                        Else
                            ComboBox_Qualité.SelectedIndex = 0
                            TextBox_Qualité_Sauve.Text = a.f.꿐뀗
                        End If


                        ' The seventh character, with any a.f.꿐꿞 removed, becomes the
                        ' black-and-white value.
                        If Nbr_Couleur1.Length > 6 Then Valeur_Noire = Mid(Nbr_Couleur1, 7, 1).Replace(a.f.꿐꿞, a.f.뀫)


                        'MMM
                        If IsDBNull(reader02.GetValue(4)) = False Then
                            'MMM
                            If Val(reader02.GetValue(4)) >= 100 Then
                                ' When the quantity row has its own prices, they replace the
                                ' catalogue prices set above, using the same 100 threshold.
                                TextBox_CoteNeuf.Text = FormatCurrency(reader02.GetValue(4), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                TextBox_CoteNeuf.Text = FormatCurrency(reader02.GetValue(4), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If
                        If IsDBNull(reader02.GetValue(5)) = False Then
                            'MMM
                            If Val(reader02.GetValue(5)) >= 100 Then
                                TextBox_CoteOblitere.Text = FormatCurrency(reader02.GetValue(5), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                TextBox_CoteOblitere.Text = FormatCurrency(reader02.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If

                    End If
                    ' The reader is closed before CalculerPrixColonne1, which runs whether a row
                    ' came back or not.
                    reader02.Close()
                    CalculerPrixColonne1()
                End If

                ' Runs only in mancoliste mode, and only when the list itself carries
                ' CouleurCaseC. It ends with CalculerPrixColonne3, while the dispoliste branch
                ' calls CalculerPrixColonne2.
                If ListBox_Mancoliste.SelectedIndex <> -1 And 뀭꿿 = a.f.꿒뀒 And ListBox_Mancoliste.BackColor = CouleurCaseC Then
                    sql02.CommandText = a.f.꿐꿠 & CStr(IdLotMC)
                    reader02 = sql02.ExecuteReader
                    If reader02.HasRows = True Then


                        reader02.Read()
                        ComboBox_NbTotal1.Text = reader02.GetValue(0)
                        ' Same total minus used arithmetic as the collection branch, here without
                        ' Val.
                        ComboBox_NbNeuf1.Text = CStr(reader02.GetValue(0) - reader02.GetValue(1))
                        ComboBox_NbOblitere1.Text = reader02.GetValue(1)
                        TextBox_Valeur1.Text = FormatCurrency(reader02.GetValue(2), 2, TriState.UseDefault, TriState.True, TriState.True)
                        TextBox_Valeur_Sauve1.Text = reader02.GetValue(2).ToString

                        'Recherche de la couleur noire
                        Dim Nbr_Couleur1 As String = reader02.GetValue(3).ToString
                        If Nbr_Couleur1.Length > 5 Then
                            ' Same sixth-character rule, applied to the mancoliste quality combo.
                            ComboBox_QualitéManco.SelectedIndex = Mid(Nbr_Couleur1, 6, 1)
                            TextBox_Qualité_Sauve1.Text = Nbr_Couleur1
                        Else
                            ComboBox_QualitéManco.SelectedIndex = 0
                            TextBox_Qualité_Sauve1.Text = a.f.꿐뀗
                        End If


                        ' Overwrites any value left by an earlier branch, so AffectationCouleurs
                        ' gets the value from the last branch that ran.
                        If Nbr_Couleur1.Length > 6 Then Valeur_Noire = Mid(Nbr_Couleur1, 7, 1).Replace(a.f.꿐꿞, a.f.뀫)


                        If IsDBNull(reader02.GetValue(4)) = False Then
                            'MMM
                            If Val(reader02.GetValue(4)) >= 100 Then
                                TextBox_CoteNeuf.Text = FormatCurrency(reader02.GetValue(4), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                TextBox_CoteNeuf.Text = FormatCurrency(reader02.GetValue(4), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If
                        If IsDBNull(reader02.GetValue(5)) = False Then
                            'MMM
                            If Val(reader02.GetValue(5)) >= 100 Then
                                TextBox_CoteOblitere.Text = FormatCurrency(reader02.GetValue(5), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                TextBox_CoteOblitere.Text = FormatCurrency(reader02.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If

                    End If
                    reader02.Close()
                    CalculerPrixColonne3()
                End If

                ' Runs only in dispoliste mode, when the list's colour is CouleurAlerte, and
                ' queries the key IdLotEVT.
                If ListBox_Dispoliste.SelectedIndex <> -1 And 뀭꿿 = a.f.뀓 And ListBox_Dispoliste.BackColor = CouleurAlerte Then
                    sql02.CommandText = a.f.꿐꿠 & CStr(IdLotEVT)
                    reader02 = sql02.ExecuteReader


                    If reader02.HasRows = True Then


                        reader02.Read()
                        ' Fills the third set of quantity controls with the same total, unused and
                        ' used split.
                        ComboBox_NbTotal2.Text = reader02.GetValue(0)
                        ComboBox_NbNeuf2.Text = CStr(reader02.GetValue(0) - reader02.GetValue(1))
                        ComboBox_NbOblitere2.Text = reader02.GetValue(1)
                        TextBox_Valeur2.Text = FormatCurrency(reader02.GetValue(2), 2, TriState.UseDefault, TriState.True, TriState.True)
                        TextBox_Valeur_Sauve2.Text = reader02.GetValue(2).ToString

                        'Recherche de la couleur noire
                        Dim Nbr_Couleur1 As String = reader02.GetValue(3).ToString

                        If Nbr_Couleur1.Length > 5 Then
                            ' Same sixth-character rule, applied to the dispoliste quality combo.
                            ComboBox_QualitéDispo.SelectedIndex = Mid(Nbr_Couleur1, 6, 1)
                            TextBox_Qualité_Sauve2.Text = Nbr_Couleur1
                        Else
                            ComboBox_QualitéDispo.SelectedIndex = 0
                            TextBox_Qualité_Sauve2.Text = a.f.꿐뀗
                        End If

                        If Nbr_Couleur1.Length > 6 Then Valeur_Noire = Mid(Nbr_Couleur1, 7, 1).Replace(a.f.꿐꿞, a.f.뀫)


                        If IsDBNull(reader02.GetValue(4)) = False Then
                            'MMM
                            If Val(reader02.GetValue(4)) >= 100 Then
                                TextBox_CoteNeuf.Text = FormatCurrency(reader02.GetValue(4), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                TextBox_CoteNeuf.Text = FormatCurrency(reader02.GetValue(4), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If
                        If IsDBNull(reader02.GetValue(5)) = False Then
                            'MMM
                            If Val(reader02.GetValue(5)) >= 100 Then
                                TextBox_CoteOblitere.Text = FormatCurrency(reader02.GetValue(5), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                TextBox_CoteOblitere.Text = FormatCurrency(reader02.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If

                    End If
                    reader02.Close()
                    CalculerPrixColonne2()
                End If


                ' The remaining fiche fields still come from Reader01, which stayed open while the
                ' quantity queries ran.
                If IsDBNull(Reader01.GetValue(10)) = False Then
                    RichTextBox_Observation.Text = Reader01.GetValue(10)
                Else
                    RichTextBox_Observation.Text = a.f.뀫
                End If

                Label_Car_Obs.Text = RichTextBox_Observation.Text.Length.ToString + a.f.꿐꿥
                If IsDBNull(Reader01.GetValue(12)) = False Then
                    TextBox_DateEmission.Text = Reader01.GetValue(12)
                Else
                    TextBox_DateEmission.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(13)) = False Then
                    TextBox_DateRetrait.Text = Reader01.GetValue(13)
                Else
                    TextBox_DateRetrait.Text = a.f.뀫
                End If
                ' AndAlso stops the comparison with 0 from running on DBNull; a print run of 0 is
                ' shown the same way as a missing one.
                If IsDBNull(Reader01.GetValue(14)) = False AndAlso Reader01.GetValue(14) <> 0 Then
                    TextBox_Tirage.Text = Trim$(Format(Reader01.GetValue(14), a.f.꿐꿫))
                Else
                    TextBox_Tirage.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(15)) = False Then
                    ComboBox_Dentelure.Text = Reader01.GetValue(15)
                Else
                    ComboBox_Dentelure.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(16)) = False Then
                    ComboBox_Impression.Text = Reader01.GetValue(16)
                Else
                    ComboBox_Impression.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(17)) = False Then
                    ComboBox_Graveur.Text = Reader01.GetValue(17)
                Else
                    ComboBox_Graveur.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(18)) = False Then
                    Descriptif_tsr_num_Tb.Text = Reader01.GetValue(18)
                Else
                    Descriptif_tsr_num_Tb.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(20)) = False Then
                    ComboBox_Dessinateur.Text = Reader01.GetValue(20)
                Else
                    ComboBox_Dessinateur.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(21)) = False Then
                    historiquePays.Text = Reader01.GetValue(21)
                Else
                    ' A missing value falls back to a.f.꿌뀇 here, not to a.f.뀫.
                    historiquePays.Text = a.f.꿌뀇
                End If
                If IsDBNull(Reader01.GetValue(22)) = False Then
                    ' The first character of Codes sets the series box. When the fifth character
                    ' matches a.f.꿐뀾 and the sixth differs from a.f.꿢뀉, the sixth picks the
                    ' quality item by index; otherwise item 0. Only the active tab's controls
                    ' change, and this overrides the quality set by the quantity query.
                    Dim Codes As Object = Reader01.GetValue(22)
                    Select Case 뀭꿿
                        Case a.f.꿒꿋
                            If Mid(CStr(Codes), 1, 1) = a.f.뀩뀗 Then CheckBox_Série.Checked = True Else CheckBox_Série.Checked = False
                            ' The line continuations make the If, Then and Else parts one
                            ' single-line If statement.
                            If Mid(CStr(Codes), 5, 1) = a.f.꿐뀾 And Mid(CStr(Codes), 6, 1) <> a.f.꿢뀉 Then _
                                ComboBox_Qualité.Text = ComboBox_Qualité.Items.Item(CInt(Mid(CStr(Codes), 6, 1))) _
                            Else _
                            ComboBox_Qualité.Text = ComboBox_Qualité.Items.Item(0)

                        Case a.f.꿒뀒
                            If Mid(CStr(Codes), 1, 1) = a.f.뀩뀗 Then CheckBox_SérieManco.Checked = True Else CheckBox_SérieManco.Checked = False
                            If Mid(CStr(Codes), 5, 1) = a.f.꿐뀾 And Mid(CStr(Codes), 6, 1) <> a.f.꿢뀉 Then _
                                ComboBox_QualitéManco.Text = ComboBox_QualitéManco.Items.Item(CInt(Mid(CStr(Codes), 6, 1))) _
                            Else _
                            ComboBox_QualitéManco.Text = ComboBox_QualitéManco.Items.Item(0)
                        Case a.f.뀓
                            If Mid(CStr(Codes), 1, 1) = a.f.뀩뀗 Then CheckBox_SérieDispo.Checked = True Else CheckBox_SérieDispo.Checked = False
                            If Mid(CStr(Codes), 5, 1) = a.f.꿐뀾 And Mid(CStr(Codes), 6, 1) <> a.f.꿢뀉 Then _
                                ComboBox_QualitéDispo.Text = ComboBox_QualitéDispo.Items.Item(CInt(Mid(CStr(Codes), 6, 1))) _
                            Else _
                            ComboBox_QualitéDispo.Text = ComboBox_QualitéDispo.Items.Item(0)

                    End Select
                Else
                    ' Without codes, all three tabs' series boxes and quality combos are reset,
                    ' not only the active tab's.
                    CheckBox_Série.Checked = False
                    CheckBox_SérieManco.Checked = False
                    CheckBox_SérieDispo.Checked = False
                    ComboBox_Qualité.Text = ComboBox_Qualité.Items.Item(0)
                    ComboBox_QualitéManco.Text = ComboBox_QualitéManco.Items.Item(0)
                    ComboBox_QualitéDispo.Text = ComboBox_QualitéDispo.Items.Item(0)
                End If

                If IsDBNull(Reader01.GetValue(24)) = False Then
                    Caractéristiques_Timbre_rtb.Text = Reader01.GetValue(24)
                    ' Each occurrence of a.f.꿐꿔 is removed from the characteristics text.
                    Caractéristiques_Timbre_rtb.Text = Caractéristiques_Timbre_rtb.Text.Replace(a.f.꿐꿔, a.f.뀫)
                Else
                    Caractéristiques_Timbre_rtb.Text = a.f.꿐뀯
                End If

                ' The previous record's bitmaps are disposed before the paths for the new record
                ' are built.
                If Not IsNothing(ImageTimbre) Then ImageTimbre.Dispose()
                If Not IsNothing(ImageTimbreZoom) Then ImageTimbreZoom.Dispose()
                If Not IsNothing(ImageTimbreCopie) Then ImageTimbreCopie.Dispose()
                ' GetString needs column 1 to hold text; Trim drops padding so it does not end up
                ' in the file path.
                Dim reference As String = Reader01.GetString(1).Trim
                ' ComboBox_Pays.Text is part of the path, so a null category (shown as a.f.뀫)
                ' changes the folder that is searched.
                Chemin_Image = Dossier_Appli & a.f.꿢꿫 & ComboBox_Pays.Text & a.f.꿐꿱 & reference & a.f.꿐꿓
                Chemin_Image_Loupe = Chemin_Image
                Chemin_Image_Impression = Chemin_Image
                ' The alternative path swaps the fragment a.f.꿐꿓 for a.f.꿐뀑 in the main path.
                Chemin_Image_Alt = Chemin_Image.Replace(a.f.꿐꿓, a.f.꿐뀑)

                If IsDBNull(Reader01.GetValue(19)) = False Then
                    Objet_image_tb.Text = Reader01.GetValue(19)
                    ' The picture box is resized only when the image file exists; if the file is
                    ' missing, the size and position from the previous record stay.
                    If File.Exists(Chemin_Image) = True Then
                        Objet_ima_Tsr.Text = Objet_image_tb.Text


                        ' After each a.f.꿢뀈 is removed, the text is split on a.f.꿐끄: the first
                        ' part is the width and the second the height.
                        Dim index_separ As Object = Split(Trim$(Objet_image_tb.Text.Replace(a.f.꿢뀈, a.f.뀫)), a.f.꿐끄)
                        Dim largeur_image As Integer = index_separ(0)
                        Dim hauteur_image As Integer = index_separ(1)

                        ' The longer side is fitted to 325. For 300 by 400 the ratio is 0.75, so
                        ' the box is 244 by 325 at x 303 − 121.875 ≈ 181. For 400 by 300 it is 325
                        ' by 244 at y 212 − 121.875 ≈ 90.
                        If largeur_image / hauteur_image <= 1 Then
                            PictureBox_Timbre.Size = New Size(325 * (largeur_image / hauteur_image), 325)
                            PictureBox_Timbre.Location = New System.Drawing.Point(303 - 325 * (largeur_image / hauteur_image) / 2, 50)
                        Else
                            PictureBox_Timbre.Size = New Size(325, 325 * (hauteur_image / largeur_image))
                            PictureBox_Timbre.Location = New System.Drawing.Point(140, 212 - 325 * (hauteur_image / largeur_image) / 2)
                        End If

                    Else
                        Objet_ima_Tsr.Text = a.f.뀫
                    End If
                Else
                    Objet_image_tb.Text = a.f.뀫
                    Objet_ima_Tsr.Text = a.f.뀫
                    ' Without stored dimensions the box falls back to a 325 square at the default
                    ' position.
                    PictureBox_Timbre.Size = New Size(325, 325)
                    PictureBox_Timbre.Location = New System.Drawing.Point(140, 50)
                End If
                ' Valeur_Noire comes from whichever quantity branch ran last; if none ran, the
                ' value reset above is used.
                AffectationCouleurs(Valeur_Noire) 'Affectation des couleurs des cases1 à 11 correspondant à la case catalogue Noir et Blanc
            End If

            ' Reader01 is closed only here, after the quantity queries, because the fiche kept
            ' reading from it until now.
            Reader01.Close()

            뀭뀚 = False
            AffichageFigé = False
        End If
    End Sub

#Region "Fiche : remise à blanc et couleurs"

    ''' <summary>
    ''' Les cases 1 à 11 de la fiche : celles que la couleur du catalogue noir et blanc teinte.
    ''' </summary>
    Private Function Cases_Fiche() As Control()
        ' Both Initialise_Controles and AffectationCouleurs use this list, so a control added here
        ' is both cleared and tinted.
        Return New Control() {TextBox_Numero_Timbre, TextBox_Année, TextBox_ValeurCouleur, TextBox_Description, TextBox_CoteNeuf, TextBox_CoteOblitere, TextBox_DateEmission, TextBox_DateRetrait, TextBox_Tirage, ComboBox_Dentelure, ComboBox_Impression}
    End Function

    ''' <summary>
    ''' Vide la fiche quand aucun timbre n'est choisi.
    ''' </summary>
    Private Sub Initialise_Controles()
        ' Empties the eleven cases plus the engraver, designer, observation and image. The series
        ' boxes, quality combos and quantity fields are left as they are.
        For Each Case_Fiche As Control In Cases_Fiche()
            Case_Fiche.Text = ""
        Next
        ComboBox_Graveur.Text = ""
        ComboBox_Dessinateur.Text = ""
        RichTextBox_Observation.Text = ""
        PictureBox_Timbre.Image = Nothing
    End Sub

    ''' <summary>
    ''' Teinte les cases 1 à 11 de la fiche selon la valeur noir et blanc du catalogue : grisées
    ''' pour un chiffre autre que 0, blanches sinon.
    ''' </summary>
    Private Sub AffectationCouleurs(ByVal Valeur As String)
        ' Val turns the character into a number: 2 gives Gainsboro, while 0 or a non-numeric value
        ' gives 0 and so White.
        Dim Teinte As Color = If(Val(Valeur) <> 0, Color.Gainsboro, Color.White)
        For Each Case_Fiche As Control In Cases_Fiche()
            Case_Fiche.BackColor = Teinte
        Next
    End Sub

#End Region

End Class
