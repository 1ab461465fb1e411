Imports Microsoft.Office.Interop
Imports System.Math
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.DBNull
Imports System.Convert

Partial Public Class Collector
    Inherits Form

    '****************************************************************************************************
    '**************************************** OBJET NUMERO SELECTIONNE **************************************
    '****************************************************************************************************
    Private Sub Objets_pour_vignette_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        'Mémorisation de l'objet sélectionné
        ClicEnCours = False
        NbClics = 0
        ' While this flag is true, a re-entrant call of this handler does nothing. The selections
        ' made on the other lists below may raise their own change events, and the flag keeps
        ' those from syncing back into this list.
        If SélectionEnCours = False Then
            Dim n As Object = 0
            ' Only the path where Catal_Collec is 0 syncs the other lists. It is reset to 0
            ' further down, so the next call syncs again.
            If Catal_Collec = 0 Then
                Dim nbr As Object
                Dim objet() As Object
                Dim compteur, selectionTEMP As Integer

                SélectionEnCours = True

                ' With nothing selected, nbr is -1, ReDim gives an empty array and none of the
                ' loops below run.
                nbr = Objets_pour_vignette.SelectedItems.Count - 1

                ReDim objet(nbr)

                For selectionTEMP = 0 To nbr
                    ' VignettesDINAMIC_lbx runs parallel to Objets_pour_vignette: the id at a
                    ' given index belongs to the item at the same index, so both lists must keep
                    ' the same order and count.
                    objet(selectionTEMP) = VignettesDINAMIC_lbx.Items(Objets_pour_vignette.SelectedIndices(selectionTEMP))
                    ' n and IdVignette always end up holding the first selected item's id, however
                    ' many items are selected.
                    n = objet(0)
                    IdVignette = objet(0)
                Next


                Select Case OngletActif
                    Case a.f.꿒꿋
                        MténsTimbre_lbx.ClearSelected()
                        For compteur = 0 To nbr
                            Dim nlx As Object
                            ' MténsTimbreDINAMIC_lbx runs parallel to MténsTimbre_lbx. An id
                            ' missing from it gives -1 and is skipped.
                            nlx = MténsTimbreDINAMIC_lbx.Items.IndexOf(objet(compteur))
                            If nlx <> -1 Then
                                MténsTimbre_lbx.SelectedIndex = nlx
                            End If
                        Next
                    Case a.f.꿒뀒
                        LotOrivia_lbx.ClearSelected()
                        For compteur = 0 To nbr
                            LotOrivia_lbx.SelectedItem = Objets_pour_vignette.SelectedItems.Item(compteur)
                        Next
                    Case a.f.뀓
                        JeuDePaysOrivia_lbx.ClearSelected()
                        For compteur = 0 To nbr
                            JeuDePaysOrivia_lbx.SelectedItem = Objets_pour_vignette.SelectedItems.Item(compteur)
                        Next
                End Select

                SélectionEnCours = False
            End If

            ' These values are read after the sync above, so they reflect the other lists' new
            ' selection.
            Choix_Pays = CStr(Pays_lbx.SelectedItem)
            Choix_Lot = Lot_lbx.SelectedItem
            Choix_Valeur = Val_lbx.SelectedItem
            Catal_Collec = 0

            Select Case OngletActif
                Case a.f.꿒꿋
                    Choix_Référence = CStr(Objets_pour_vignette.SelectedItem)
                    ' The active mode is read from the button's background colour. Changing
                    ' CouleurActiveTM, or the colour the button is given, changes which branch
                    ' runs.
                    If (Objets_pour_vignette.SelectedIndex <> -1 And MténsTimbre_lbx.SelectedIndex <> -1 And NumérosMonoSurTimbre_rbn.BackColor = CouleurActiveTM) Then
                        IdVignette = VignettesDINAMIC_lbx.Items(Objets_pour_vignette.SelectedIndex)
                        n = IdVignette
                        If MténsTimbre_lbx.SelectedItems.Count <> 0 Then
                            Choix_Type_lbl.ForeColor = Color.DodgerBlue
                            Choix_Type_lbl.Text = a.f.뀀뀅
                            Objets_pour_vignette.BackColor = CouleurFondSélection
                        Else
                            Choix_Type_lbl.ForeColor = Color.Maroon
                            Choix_Type_lbl.Text = a.f.꿦
                            Objets_pour_vignette.BackColor = CouleurFondAlerte
                        End If
                        ' In a single-line If, every statement after the colons belongs to Then,
                        ' so a frozen display leaves all three lists as they are.
                        If AffichageFigé = False Then SélectionMultiMonoSurTimbre_lbx.Visible = False : SélectionMonoSurTimbre_lbx.Visible = False : SélectionUniqueMonoSurTimbre_lbx.Visible = True
                        ActiverBoutons(True, True, True)
                    Else
                        AfficherZones(a.f.꿒뀤)
                        If Objets_pour_vignette.SelectedItems.Count <> 0 Then
                            ActiverBoutons(True, True, True)
                        End If
                    End If
                Case a.f.꿒뀒
                    Choix_Référence = CStr(LotOrivia_lbx.SelectedItem)
                    If (LotOrivia_lbx.SelectedIndex <> -1) And (CorresbondanceOriviaMC_rbn.BackColor = CouleurActiveMC) Then
                        ' MCLotOrivia_lbx holds the ids parallel to LotOrivia_lbx, so the same
                        ' index is used in both.
                        IdLotMC = MCLotOrivia_lbx.Items.Item(LotOrivia_lbx.SelectedIndex)
                        n = IdLotMC
                        If AffichageFigé = False Then SélectionUniqueMonoSurTimbre_lbx.Visible = False : SélectionMonoSurTimbre_lbx.Visible = False : SélectionMultiMonoSurTimbre_lbx.Visible = True
                        Objets_pour_vignette.BackColor = CouleurFondSélection
                        ActiverBoutons(True, False, True)
                        LibelléOrivia_rbn.Text = a.f.꿐뀕
                    Else
                        AfficherZones(a.f.꿒뀤)
                    End If
                Case a.f.뀓
                    Choix_Référence = CStr(JeuDePaysOrivia_lbx.SelectedItem)
                    If (JeuDePaysOrivia_lbx.SelectedIndex <> -1) And CorresbondanceOriviaEVT_rbn.BackColor = CouleurActiveEVT Then
                        ' EVTLotOrivia_lbx holds the ids parallel to JeuDePaysOrivia_lbx, so the
                        ' same index is used in both.
                        IdLotEVT = EVTLotOrivia_lbx.Items.Item(JeuDePaysOrivia_lbx.SelectedIndex)
                        n = IdLotEVT
                        If AffichageFigé = False Then SélectionUniqueMonoSurTimbre_lbx.Visible = False : SélectionMultiMonoSurTimbre_lbx.Visible = False : SélectionMonoSurTimbre_lbx.Visible = True
                        Objets_pour_vignette.BackColor = CouleurFondSélection
                        ActiverBoutons(True, False, True)
                        LibelléOrivia_rbn.Text = a.f.꿐꿉
                    Else
                        AfficherZones(a.f.꿒뀤)
                    End If
            End Select


            ' All three statements after Then depend on the list having a selection.
            If Objets_pour_vignette.SelectedIndex <> -1 Then Modifier_Objet_btn.Enabled = True : Descriptif_tsr_num_Tb.BackColor = Color.Ivory : Coin_ligneG_HS.Enabled = True

            ' If no id was found and the reference equals a.f.뀫, the form is cleared and no query
            ' runs.
            If Choix_Référence = a.f.뀫 And n = 0 Then Effacer() : Exit Sub


            Chargement_lbl.Visible = True
            Dim sql01 As OleDb.OleDbCommand
            Dim Reader01 As OleDb.OleDbDataReader
            sql01 = BddTimbres.CreateCommand
            ' n is placed straight into the command text, so it must be the numeric id taken from
            ' the hidden lists.
            sql01.CommandText = a.f.꿐뀒 & CStr(n) & a.f.꿐뀷
            Reader01 = sql01.ExecuteReader


            If Reader01.HasRows = True Then


                Reader01.Read()
                Tsr_ref_box.Text = Reader01.GetValue(1)
                Object_lbl.Text = Reader01.GetValue(2)
                If IsDBNull(Reader01.GetValue(11)) = False Then Cat_Afi_Cor.Text = Reader01.GetValue(11) Else Cat_Afi_Cor.Text = a.f.뀫
                If IsDBNull(Reader01.GetValue(23)) = False Then Sous_Catégorie_tb.Text = Reader01.GetValue(23) Else Sous_Catégorie_tb.Text = a.f.뀫  '소분류가 없을 경우

                If IsDBNull(Reader01.GetValue(5)) = False Then
                    ' Values of 100 or more are shown without decimals and smaller ones with two.
                    ' For example, 250 shows no cents and 12.5 shows .50. The extra arguments put
                    ' negatives in parentheses and group the digits.
                    If Val(Reader01.GetValue(5)) >= 100 Then
                        Cot_cat_Saleux.Text = FormatCurrency(Reader01.GetValue(5), 0, TriState.UseDefault, TriState.True, TriState.True)
                    Else
                        Cot_cat_Saleux.Text = FormatCurrency(Reader01.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
                    End If
                Else
                    Cot_cat_Saleux.Text = a.f.뀫
                End If


                If IsDBNull(Reader01.GetValue(6)) = False Then
                    If Val(Reader01.GetValue(6)) >= 100 Then
                        Cot_Oriv.Text = FormatCurrency(Reader01.GetValue(6), 0, TriState.UseDefault, TriState.True, TriState.True)
                    Else
                        Cot_Oriv.Text = FormatCurrency(Reader01.GetValue(6), 2, TriState.UseDefault, TriState.True, TriState.True)
                    End If
                Else
                    Cot_Oriv.Text = a.f.뀫
                End If


                If IsDBNull(Reader01.GetValue(3)) = False Then
                    Pays_Zone_TB.Text = Reader01.GetValue(3)
                Else
                    Pays_Zone_TB.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(4)) = False Then
                    Objet_TB.Text = Reader01.GetValue(4)
                Else
                    Objet_TB.Text = a.f.뀫
                End If

                '객체 문자열 길이 계산
                Cpt_Caract_Object_TB.Text = Objet_TB.Text.Length.ToString + a.f.꿐꿥


                ' 문자열 길이 줄임 버전
                Dim Separebis As Integer
                Dim Sep_8_Cpt_27 As String = a.f.뀫
                Separebis = Pays_Zone_TB.Text.Length
                ' Country text longer than 45 characters is cut to 40, and a.f.꿐뀅 is appended.
                ' Text of 45 characters or fewer is kept whole. For example, 50 characters become
                ' 40 plus the suffix.
                If Separebis > 45 Then
                    Separebis = 40
                    Sep_8_Cpt_27 = a.f.꿐뀅
                End If

                ' An empty country gives the shorter summary, which has no country part.
                If Separebis = 0 Then
                    Cpt_Info_1_Tb.Text = Tsr_ref_box.Text & a.f.꿐뀠 & Cot_cat_Saleux.Text & a.f.꿐끁 & Cot_Oriv.Text
                Else
                    Cpt_Info_1_Tb.Text = Tsr_ref_box.Text & a.f.꿐꿊 & Pays_Zone_TB.Text.Substring(0, Separebis) & Sep_8_Cpt_27 & a.f.꿐꿲 & Cot_cat_Saleux.Text & a.f.꿐끁 & Cot_Oriv.Text

                End If

                ' These are assigned to Integer, so a null in column 7 or 8 raises an exception.
                Dim année_vignette As Integer = Reader01.GetValue(7)
                Dim trimestre_vignette As Integer = Reader01.GetValue(8)
                ' The percentage text becomes a fraction. For example, "7.5" gives 0.075, because
                ' Val always reads '.' as the decimal point and stops at the first character it
                ' cannot read.
                Dim base_trimestre As Double = Val(Coeffic_rep.Text.Replace(a.f.꿢꿋, a.f.뀫)) / 100
                Dim base_semestre As Double = Val(Coeffic_rep_BM.Text.Replace(a.f.꿢꿋, a.f.뀫)) / 100

                Dim sql02 As OleDb.OleDbCommand
                Dim reader02 As OleDb.OleDbDataReader
                sql02 = BddTimbres.CreateCommand
                ' Valeur_Noire is cleared first so that a previous item's value does not reach
                ' AffectationCouleurs when no branch sets it.
                Valeur_Noire = a.f.뀫


                ' This branch runs when the list has focus, when the stamp tab has a stamp
                ' selected, or when the list has a selection but MténsTimbre_lbx has none.
                If Objets_pour_vignette.Focused = True Or (MténsTimbre_lbx.SelectedIndex <> -1 And OngletActif = a.f.꿒꿋) Or (Objets_pour_vignette.SelectedIndex <> -1 And MténsTimbre_lbx.SelectedIndex = -1) Then
                    sql02.CommandText = (a.f.꿐꿡 & CStr(n))
                    reader02 = sql02.ExecuteReader
                    If reader02.HasRows = True Then


                        reader02.Read()
                        Cot_Oriv_BI.Text = reader02.GetValue(0)
                        Flèche_Vignette.Text = CStr(Val(reader02.GetValue(0) - reader02.GetValue(1)))
                        Cot_orivia_Origine.Text = reader02.GetValue(1)
                        cotation_origine.Text = FormatCurrency(reader02.GetValue(2), 2, TriState.UseDefault, TriState.True, TriState.True)
                        Cotation_Origine_BIS.Text = reader02.GetValue(2)

                        'Recherche de la couleur noire
                        Dim Nbr_Couleur1 As String = reader02.GetValue(3).ToString
                        If Nbr_Couleur1.Length > 5 Then
                            ' Mid is 1-based, so this reads the sixth character. The length check
                            ' guarantees that character exists. It must be a digit lower than the
                            ' combo's item count, or the assignment throws.
                            Emplacement_Cob_EVT.SelectedIndex = Mid(Nbr_Couleur1, 6, 1)
                            Non_Cat_Valeur_Noir.Text = Nbr_Couleur1
                        Else
                            Emplacement_Cob_EVT.SelectedIndex = 0
                            Non_Cat_Valeur_Noir.Text = a.f.꿐뀗
                        End If


                        ' The seventh character, with a.f.꿐꿞 stripped, becomes the value passed to
                        ' AffectationCouleurs. Codes of seven characters or fewer leave it as
                        ' a.f.뀫.
                        If Nbr_Couleur1.Length > 6 Then Valeur_Noire = Mid(Nbr_Couleur1, 7, 1).Replace(a.f.꿐꿞, a.f.뀫)


                        'MMM
                        If IsDBNull(reader02.GetValue(4)) = False Then
                            'MMM
                            If Val(reader02.GetValue(4)) >= 100 Then
                                ' A non-null price here overrides the one taken from the main row
                                ' above. A null keeps the main-row price.
                                Cot_cat_Saleux.Text = FormatCurrency(reader02.GetValue(4), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                Cot_cat_Saleux.Text = FormatCurrency(reader02.GetValue(4), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If
                        If IsDBNull(reader02.GetValue(5)) = False Then
                            'MMM
                            If Val(reader02.GetValue(5)) >= 100 Then
                                Cot_Oriv.Text = FormatCurrency(reader02.GetValue(5), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                Cot_Oriv.Text = FormatCurrency(reader02.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If

                    End If
                    ' The reader must be closed before the next branch runs, because sql02 is
                    ' reused and an OleDbCommand cannot execute again while its reader is open.
                    reader02.Close()
                    RécupérerLaCotationSaleux5GAF()
                End If

                If LotOrivia_lbx.SelectedIndex <> -1 And OngletActif = a.f.꿒뀒 And LotOrivia_lbx.BackColor = CouleurActiveMC Then
                    sql02.CommandText = a.f.꿐꿠 & CStr(IdLotMC)
                    reader02 = sql02.ExecuteReader
                    If reader02.HasRows = True Then


                        reader02.Read()
                        Cot_Oriv_BI_MC.Text = reader02.GetValue(0)
                        Flèche_Vignette_MC.Text = CStr(reader02.GetValue(0) - reader02.GetValue(1))
                        Cot_orivia_Origine_MC.Text = reader02.GetValue(1)
                        cotation_origine_MC.Text = FormatCurrency(reader02.GetValue(2), 2, TriState.UseDefault, TriState.True, TriState.True)
                        Cotation_Origine_BIS_MC.Text = reader02.GetValue(2).ToString

                        'Recherche de la couleur noire
                        Dim Nbr_Couleur1 As String = reader02.GetValue(3).ToString
                        If Nbr_Couleur1.Length > 5 Then
                            Emplacement_Cob_EVT.SelectedIndex = Mid(Nbr_Couleur1, 6, 1)
                            Non_Cat_Valeur_Noir_MC.Text = Nbr_Couleur1
                        Else
                            Emplacement_Cob_EVT.SelectedIndex = 0
                            Non_Cat_Valeur_Noir_MC.Text = a.f.꿐뀗
                        End If


                        If Nbr_Couleur1.Length > 6 Then Valeur_Noire = Mid(Nbr_Couleur1, 7, 1).Replace(a.f.꿐꿞, a.f.뀫)


                        If IsDBNull(reader02.GetValue(4)) = False Then
                            'MMM
                            If Val(reader02.GetValue(4)) >= 100 Then
                                Cot_cat_Saleux.Text = FormatCurrency(reader02.GetValue(4), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                Cot_cat_Saleux.Text = FormatCurrency(reader02.GetValue(4), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If
                        If IsDBNull(reader02.GetValue(5)) = False Then
                            'MMM
                            If Val(reader02.GetValue(5)) >= 100 Then
                                Cot_Oriv.Text = FormatCurrency(reader02.GetValue(5), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                Cot_Oriv.Text = FormatCurrency(reader02.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If

                    End If
                    reader02.Close()
                    RécupérerLaCotationSaleux2GAF()
                End If

                If JeuDePaysOrivia_lbx.SelectedIndex <> -1 And OngletActif = a.f.뀓 And JeuDePaysOrivia_lbx.BackColor = CouleurActiveEVT Then
                    sql02.CommandText = a.f.꿐꿠 & CStr(IdLotEVT)
                    reader02 = sql02.ExecuteReader


                    If reader02.HasRows = True Then


                        reader02.Read()
                        Cot_Oriv_BI_EVT.Text = reader02.GetValue(0)
                        Flèche_Vignette_EVT.Text = CStr(reader02.GetValue(0) - reader02.GetValue(1))
                        Cot_orivia_Origine_EVT.Text = reader02.GetValue(1)
                        cotation_origine_EVT.Text = FormatCurrency(reader02.GetValue(2), 2, TriState.UseDefault, TriState.True, TriState.True)
                        Cotation_Origine_BIS_EVT.Text = reader02.GetValue(2).ToString

                        'Recherche de la couleur noire
                        Dim Nbr_Couleur1 As String = reader02.GetValue(3).ToString

                        If Nbr_Couleur1.Length > 5 Then
                            Emplacement_Cob_EVT.SelectedIndex = Mid(Nbr_Couleur1, 6, 1)
                            Non_Cat_Valeur_Noir_EVT.Text = Nbr_Couleur1
                        Else
                            Emplacement_Cob_EVT.SelectedIndex = 0
                            Non_Cat_Valeur_Noir_EVT.Text = a.f.꿐뀗
                        End If

                        If Nbr_Couleur1.Length > 6 Then Valeur_Noire = Mid(Nbr_Couleur1, 7, 1).Replace(a.f.꿐꿞, a.f.뀫)


                        If IsDBNull(reader02.GetValue(4)) = False Then
                            'MMM
                            If Val(reader02.GetValue(4)) >= 100 Then
                                Cot_cat_Saleux.Text = FormatCurrency(reader02.GetValue(4), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                Cot_cat_Saleux.Text = FormatCurrency(reader02.GetValue(4), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If
                        If IsDBNull(reader02.GetValue(5)) = False Then
                            'MMM
                            If Val(reader02.GetValue(5)) >= 100 Then
                                Cot_Oriv.Text = FormatCurrency(reader02.GetValue(5), 0, TriState.UseDefault, TriState.True, TriState.True)
                            Else
                                Cot_Oriv.Text = FormatCurrency(reader02.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
                            End If
                            'MMM
                        End If

                    End If
                    reader02.Close()
                    RécupérerLaCotationSaleux3GAF()
                End If


                If IsDBNull(Reader01.GetValue(10)) = False Then
                    Object_set_tb.Text = Reader01.GetValue(10)
                Else
                    Object_set_tb.Text = a.f.뀫
                End If

                C_object_set_tb.Text = Object_set_tb.Text.Length.ToString + a.f.꿐꿥
                If IsDBNull(Reader01.GetValue(12)) = False Then
                    C_Couleur1.Text = Reader01.GetValue(12)
                Else
                    C_Couleur1.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(13)) = False Then
                    C_Couleur2.Text = Reader01.GetValue(13)
                Else
                    C_Couleur2.Text = a.f.뀫
                End If
                ' AndAlso keeps the zero test from running on a null. A stored 0 is shown as
                ' blank, like a null.
                If IsDBNull(Reader01.GetValue(14)) = False AndAlso Reader01.GetValue(14) <> 0 Then
                    Objet_date_tb.Text = Trim$(Format(Reader01.GetValue(14), a.f.꿐꿫))
                Else
                    Objet_date_tb.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(15)) = False Then
                    Objet_couleur_tb.Text = Reader01.GetValue(15)
                Else
                    Objet_couleur_tb.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(16)) = False Then
                    Objet_Dimension_tb.Text = Reader01.GetValue(16)
                Else
                    Objet_Dimension_tb.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(17)) = False Then
                    Objet_filigrane_tb.Text = Reader01.GetValue(17)
                Else
                    Objet_filigrane_tb.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(18)) = False Then
                    Descriptif_tsr_num_Tb.Text = Reader01.GetValue(18)
                Else
                    Descriptif_tsr_num_Tb.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(20)) = False Then
                    Objet_type_tb.Text = Reader01.GetValue(20)
                Else
                    Objet_type_tb.Text = a.f.뀫
                End If
                If IsDBNull(Reader01.GetValue(21)) = False Then
                    Lib_Edit_rb.Text = Reader01.GetValue(21)
                Else
                    ' A null here falls back to a.f.꿌뀇, not to a.f.뀫 like the other fields.
                    Lib_Edit_rb.Text = a.f.꿌뀇
                End If
                If IsDBNull(Reader01.GetValue(22)) = False Then
                    Dim Codes As Object = Reader01.GetValue(22)
                    Select Case OngletActif
                        Case a.f.꿒꿋
                            ' Character 1 of the code sets the checkbox. Character 5 decides
                            ' whether character 6 picks the storage place, and in that case
                            ' character 6 must be a digit naming an existing item. Otherwise the
                            ' first item is shown.
                            If Mid(CStr(Codes), 1, 1) = a.f.뀩뀗 Then Repro_Cat_Conserve_NB_Cbx.Checked = True Else Repro_Cat_Conserve_NB_Cbx.Checked = False
                            If Mid(CStr(Codes), 5, 1) = a.f.꿐뀾 And Mid(CStr(Codes), 6, 1) <> a.f.꿢뀉 Then _
                                Emplacement_Cob.Text = Emplacement_Cob.Items.Item(CInt(Mid(CStr(Codes), 6, 1))) _
                            Else _
                            Emplacement_Cob.Text = Emplacement_Cob.Items.Item(0)

                        Case a.f.꿒뀒
                            If Mid(CStr(Codes), 1, 1) = a.f.뀩뀗 Then Repro_Cat_Conserve_NB_Cbx_MC.Checked = True Else Repro_Cat_Conserve_NB_Cbx_MC.Checked = False
                            If Mid(CStr(Codes), 5, 1) = a.f.꿐뀾 And Mid(CStr(Codes), 6, 1) <> a.f.꿢뀉 Then _
                                Emplacement_Cob_MC.Text = Emplacement_Cob_MC.Items.Item(CInt(Mid(CStr(Codes), 6, 1))) _
                            Else _
                            Emplacement_Cob_MC.Text = Emplacement_Cob_MC.Items.Item(0)
                        Case a.f.뀓
                            If Mid(CStr(Codes), 1, 1) = a.f.뀩뀗 Then Repro_Cat_Conserve_NB_Cbx_EVT.Checked = True Else Repro_Cat_Conserve_NB_Cbx_EVT.Checked = False
                            If Mid(CStr(Codes), 5, 1) = a.f.꿐뀾 And Mid(CStr(Codes), 6, 1) <> a.f.꿢뀉 Then _
                                Emplacement_Cob_EVT.Text = Emplacement_Cob_EVT.Items.Item(CInt(Mid(CStr(Codes), 6, 1))) _
                            Else _
                            Emplacement_Cob_EVT.Text = Emplacement_Cob_EVT.Items.Item(0)

                    End Select
                Else
                    ' With no code stored, every tab's checkbox and storage place is reset, not
                    ' only the active tab's.
                    Repro_Cat_Conserve_NB_Cbx.Checked = False
                    Repro_Conserve_MC_Cbx.Checked = False
                    Repro_Conserve_EVT_Cbx.Checked = False
                    Emplacement_Cob.Text = Emplacement_Cob.Items.Item(0)
                    Emplacement_Cob_MC.Text = Emplacement_Cob_MC.Items.Item(0)
                    Emplacement_Cob_EVT.Text = Emplacement_Cob_EVT.Items.Item(0)
                End If

                If IsDBNull(Reader01.GetValue(24)) = False Then
                    Caractéristiques_Timbre_rtb.Text = Reader01.GetValue(24)
                    Caractéristiques_Timbre_rtb.Text = Caractéristiques_Timbre_rtb.Text.Replace(a.f.꿐꿔, a.f.뀫)
                Else
                    Caractéristiques_Timbre_rtb.Text = a.f.꿐뀯
                End If

                ' Until they are reassigned, these fields still refer to the disposed images.
                If Not IsNothing(ImageTimbre) Then ImageTimbre.Dispose()
                If Not IsNothing(ImageTimbreZoom) Then ImageTimbreZoom.Dispose()
                If Not IsNothing(ImageTimbreCopie) Then ImageTimbreCopie.Dispose()
                ' GetString throws on a null, so column 1 must always hold text. Trimming keeps
                ' surrounding spaces out of the file name.
                Dim reference As String = Reader01.GetString(1).Trim
                ' Cat_Afi_Cor.Text is part of the path, so a null category (shown as a.f.뀫)
                ' changes the folder that is searched.
                Chemin_Image = Dossier_Appli & a.f.꿢꿫 & Cat_Afi_Cor.Text & a.f.꿐꿱 & reference & a.f.꿐꿓
                Chemin_Image_Loupe = Chemin_Image
                Chemin_Image_Impression = Chemin_Image
                Chemin_Image_Alt = Chemin_Image.Replace(a.f.꿐꿓, a.f.꿐뀑)

                If IsDBNull(Reader01.GetValue(19)) = False Then
                    Objet_image_tb.Text = Reader01.GetValue(19)
                    ' When the file is missing, the picture box keeps the size and position of the
                    ' previous item.
                    If File.Exists(Chemin_Image) = True Then
                        Objet_ima_Tsr.Text = Objet_image_tb.Text


                        ' The text must hold the width and the height as two numbers around
                        ' a.f.꿐끄, after a.f.꿢뀈 is removed. Otherwise the Integer conversions below
                        ' throw.
                        Dim index_separ As Object = Split(Trim$(Objet_image_tb.Text.Replace(a.f.꿢뀈, a.f.뀫)), a.f.꿐끄)
                        Dim largeur_image As Integer = index_separ(0)
                        Dim hauteur_image As Integer = index_separ(1)

                        ' The picture is fitted into a 325-pixel box. For example, 200×400 gives a
                        ' ratio of 0.5, a size of 162×325 and x = 303 − 81.25 ≈ 222, so a tall
                        ' picture is centred on x = 303. A 400×200 picture gets 325×162 at y ≈
                        ' 131, centred on y = 212.
                        If largeur_image / hauteur_image <= 1 Then
                            Visualisation_Timbre.Size = New Size(325 * (largeur_image / hauteur_image), 325)
                            Visualisation_Timbre.Location = New System.Drawing.Point(303 - 325 * (largeur_image / hauteur_image) / 2, 50)
                        Else
                            Visualisation_Timbre.Size = New Size(325, 325 * (hauteur_image / largeur_image))
                            Visualisation_Timbre.Location = New System.Drawing.Point(140, 212 - 325 * (hauteur_image / largeur_image) / 2)
                        End If

                    Else
                        Objet_ima_Tsr.Text = a.f.뀫
                    End If
                Else
                    Objet_image_tb.Text = a.f.뀫
                    Objet_ima_Tsr.Text = a.f.뀫
                    ' Without picture data, the full square is shown at its default position.
                    Visualisation_Timbre.Size = New Size(325, 325)
                    Visualisation_Timbre.Location = New System.Drawing.Point(140, 50)
                End If
                ' This runs last, after whichever price branch may have set Valeur_Noire.
                AffectationCouleurs(Valeur_Noire) 'Affectation des couleurs des cases1 à 11 correspondant à la case catalogue Noir et Blanc
            End If

            ' Reader01 stays open until here because its columns 10 to 24 are read after the price
            ' queries have run.
            Reader01.Close()

            ' The click state is cleared again and the frozen display is released once the form is
            ' filled.
            ClicEnCours = False
            AffichageFigé = False
        End If
    End Sub

End Class
