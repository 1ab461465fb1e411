Imports Outil
Imports excel = Microsoft.Office.Interop.Excel
Imports ICSharpCode.SharpZipLib
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Collector
    Inherits System.Windows.Forms.Form


    Dim zp As String
    Dim joy As Boolean
    Dim joey As Boolean
    Dim joe As Boolean

    Private Sub AjouterAuStock(ByVal Nb_Neuf As Integer, ByVal Nb_Oblit As Integer)
        Dim Num_Stock As Integer
        Lbl_Message.Text = Textes.MsgTraitementEnCours
        Me.Cursor = Cursors.WaitCursor
        ' With nothing selected, Nb is -1: the arrays are empty and no loop runs, but the
        ' connection is still reopened and the lists refreshed.
        Dim Nb As Object = Lst_Timbres.SelectedItems.Count - 1
        Dim Id_Timbres(CInt(Nb)) As Object
        Dim Noms(Lst_Timbres.SelectedItems.Count - 1) As Object
        Dim Index(CInt(Nb)) As Integer
        Dim Pays As String = Choix_Pays
        Dim Table As String = zx
        ' SelectedItems and SelectedIndices are copied in the same order, so Noms(i) and Index(i)
        ' refer to the same row. The Id lists must stay parallel to Lst_Timbres, because the same
        ' Index is used for both.
        Lst_Timbres.SelectedItems.CopyTo(Noms, 0)
        Lst_Timbres.SelectedIndices.CopyTo(Index, 0)
        For i As Integer = 0 To CInt(Nb)
            If Pays <> Textes.Vide Then
                Id_Timbres(i) = Lst_Timbres_Id.Items(Index(i))
            Else
                Id_Timbres(i) = Lst_Doubles_Id.Items(Index(i))
            End If
        Next
        ' End Using disposes the connection, so a new one is opened after the block. Closing
        ' without Commit drops the whole batch, so either every selected stamp is updated or none
        ' is.
        Using BddTimbres
            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction()
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                Dim Etat As String = Textes.Vide
                For k As Integer = 0 To CInt(Nb)
                    If Pays <> Textes.Vide Then
                        RequeteBddTimbres.CommandText = Textes.ReqStockPays1 + GetStringSQL(Pays) + Textes.ReqStockPays2 + Table + Textes.ReqStockNom + GetStringSQL(CStr(Noms(k))) + Textes.FinCritere
                    Else
                        RequeteBddTimbres.CommandText = Textes.ReqStockCollec + Table + Textes.ReqStockNom + GetStringSQL(CStr(Noms(k))) + Textes.FinCritere
                    End If
                    Dim Lecteur As OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader()
                    Dim Trouve As Boolean = False
                    Lecteur.Read()
                    If Lecteur.HasRows Then
                        Trouve = True
                        Num_Stock = CInt(Lecteur.GetValue(0))
                    End If
                    ' The reader is closed before the command text is changed and the command run
                    ' again.
                    Lecteur.Close()
                    If Not Trouve Then
                        RequeteBddTimbres.CommandText = Textes.ReqInsertStock & CStr(Id_Timbres(k))
                        RequeteBddTimbres.ExecuteNonQuery()
                        Lecteur = RequeteBddTimbres.ExecuteReader()
                        Lecteur.Read()
                        Etat = Lecteur.GetValue(0).ToString()
                        ' The character at position 6 is overwritten below, and a Mid statement
                        ' fails when that position lies past the end of the string. A state of
                        ' five characters or fewer is therefore replaced by the default, which
                        ' must be at least six characters long.
                        If Etat.Length <= 5 Then
                            Etat = Textes.EtatDefaut
                        End If
                        ' If both counts are 1, the used mark wins because it is written last. The
                        ' update then stores a total of 2 with 1 used.
                        If Nb_Neuf = 1 Then
                            Mid(Etat, 6, 1) = Textes.MarqueNeuf
                        End If
                        If Nb_Oblit = 1 Then
                            Mid(Etat, 6, 1) = Textes.MarqueOblit
                        End If
                        Lecteur.Close()
                        ' Total quantity is Nb_Neuf + Nb_Oblit and the used count is Nb_Oblit; for
                        ' example, (1, 0) stores a total of 1 with 0 used.
                        RequeteBddTimbres.CommandText = Textes.ReqMajStock1 & CStr(Nb_Neuf + Nb_Oblit) & Textes.ReqMajStock2 & CStr(Nb_Oblit) & Textes.ReqMajStock3 & Etat & Textes.ReqMajStock4 & CStr(Id_Timbres(k))
                        RequeteBddTimbres.ExecuteNonQuery()
                    ElseIf Trouve Then
                        RequeteBddTimbres.CommandText = Textes.ReqLireStock & CStr(Num_Stock)
                        Dim Lecteur_Stock As OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader()
                        Lecteur_Stock.Read()
                        Dim Quantite As Object = Lecteur_Stock.GetValue(0) + Nb_Neuf + Nb_Oblit
                        Dim Quantite_Oblit As Object = Lecteur_Stock.GetValue(1) + Nb_Oblit
                        Etat = Lecteur_Stock.GetValue(2).ToString()
                        If Etat.Length <= 5 Then
                            Etat = Textes.EtatDefaut
                        End If
                        ' The mark follows the accumulated used count, not this call's arguments.
                        ' For example, a stored total of 3 with 1 used, plus (0, 1), gives a total
                        ' of 4 with 2 used and the used mark.
                        If Quantite_Oblit = 0 Then
                            Mid(Etat, 6, 1) = Textes.MarqueNeuf
                        End If
                        If Quantite_Oblit > 0 Then
                            Mid(Etat, 6, 1) = Textes.MarqueOblit
                        End If
                        Lecteur_Stock.Close()
                        RequeteBddTimbres.CommandText = Textes.ReqMajQuantite1 & CStr(Quantite) & Textes.ReqMajQuantite2 & CStr(Quantite_Oblit) & Textes.ReqMajQuantite3 & Etat & Textes.ReqMajQuantite4 & CStr(Num_Stock)
                        RequeteBddTimbres.ExecuteNonQuery()
                    End If
                Next
                ConnectBddTimbres.Commit()
                BddTimbres.Close()
            Catch ex As Exception
                BddTimbres.Close()
            End Try
        End Using
        BddTimbres = New System.Data.OleDb.OleDbConnection(Textes.ConnexionBdd)
        BddTimbres.Open()
        ' The choice list is refreshed only while the doubles mode is missing from Lst_Choix2.
        If Lst_Choix2.Items.IndexOf(Textes.ModeDoubles) = -1 Then
            MajListeChoix()
        End If
        ActualiserListe(Nothing, Nothing)
        ActualiserTotaux(Nothing, Nothing)
        joy = True
        ' Stamps are reselected by id because the refresh can move rows. When an id is no longer
        ' listed, IndexOf gives -1, and that clears the selection.
        For j As Integer = CInt(Nb) To 0 Step -1
            Lst_Timbres.SelectedIndex = Lst_Timbres_Id.Items.IndexOf(Id_Timbres(j))
        Next
        joy = False
        AfficherTimbre(Nothing, Nothing)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Btn_Modifier_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Object
        Dim Info1 As String = Cbo_Info1.Text.Replace(Textes.MarqueurInfo, Textes.Vide)
        Dim Info2 As String = Txt_Info2.Text
        Dim Info3 As String = Txt_Info3.Text
        Dim Remarque As String = Cbo_Remarque.Text.Replace(Textes.MarqueurRemarque, Textes.Vide)
        Dim Index As Integer = Lst_Timbres.SelectedIndex
        If Index = -1 Then
            Lbl_Message.Text = Textes.MsgAucuneSelection
            Exit Sub
        End If
        joey = False
        ' The id is read from Lst_Timbres first, so a selection there is required even when the
        ' missing or doubles mode then takes the id from its own list.
        Dim Id_Timbre As Object = Lst_Timbres_Id.Items(Index)
        If Lbl_Mode.Text = Textes.ModeManquants Then
            Index = Lst_Manquants.SelectedIndex
            Id_Timbre = Lst_Manquants_Id.Items(Index)
        End If
        If Lbl_Mode.Text = Textes.ModeDoubles Then
            Index = Lst_Doubles.SelectedIndex
            Id_Timbre = Lst_Doubles_Id.Items(Index)
        End If
        ' Only fields 10, 11, 17 and 18 are written, so Champ must have at least 19 elements.
        Champ(10) = GetStringSQL(Trim(Info1.Replace(Textes.Marqueur, Textes.Vide)))
        Champ(11) = GetStringSQL(Trim(Remarque))
        Champ(17) = GetStringSQL(Trim(Info2.Replace(Textes.Marqueur, Textes.Vide)))
        Champ(18) = GetStringSQL(Trim(Info3.Replace(Textes.Marqueur, Textes.Vide)))
        Using BddTimbres
            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction()
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                RequeteBddTimbres.CommandText = Textes.ReqMajInfos1 & Champ(10) & Textes.ReqMajInfos2 & Champ(11) & Textes.ReqMajInfos3 & Champ(17) & Textes.ReqMajInfos4 & Champ(18) & Textes.ReqMajInfos5 & Str(Id_Timbre)
                RequeteBddTimbres.ExecuteNonQuery()
                ConnectBddTimbres.Commit()
                BddTimbres.Close()
            Catch ex As Exception
                BddTimbres.Close()
            End Try
        End Using
        BddTimbres = New System.Data.OleDb.OleDbConnection(Textes.ConnexionBdd)
        BddTimbres.Open()
        ' The value list is rebuilt only when the current choice is one of the two category lists,
        ' since the edited Info1 can add or remove a value.
        If Lst_Choix.SelectedItem = Lst_Choix1.SelectedItem Or Lst_Choix.SelectedItem = Lst_Choix2.SelectedItem Then
            Dim Valeur As String = CStr(Lst_Valeurs.SelectedItem)
            Lst_Filtre.ClearSelected()
            Lst_Valeurs.Items.Clear()
            Dim Commande As OleDb.OleDbCommand = BddTimbres.CreateCommand()
            ' If both lists have a selection, the Lst_Choix2 query replaces the first one.
            If Lst_Choix1.SelectedIndex <> -1 Then
                Commande.CommandText = Textes.ReqValeurs1A + GetStringSQL(CStr(Lst_Choix1.SelectedItem)) + Textes.ReqValeurs1B + GetStringSQL(Textes.MarqueurInfo) + Textes.ReqValeursFin
            End If
            If Lst_Choix2.SelectedIndex <> -1 Then
                Commande.CommandText = Textes.ReqValeurs2A + GetStringSQL(CStr(Lst_Choix2.SelectedItem)) + Textes.ReqValeurs2B + GetStringSQL(Textes.MarqueurInfo) + Textes.ReqValeursFin
            End If
            Dim Lecteur As OleDb.OleDbDataReader = Commande.ExecuteReader()
            While Lecteur.Read()
                If Not IsDBNull(Lecteur.GetValue(0)) Then
                    Lst_Valeurs.Items.Add(FormaterTexte(Lecteur.GetString(0).ToString().Replace(Textes.Marqueur, Textes.Vide)))
                End If
            End While
            Lecteur.Close()
            Cbo_Tri.SelectedIndex = 0
            ' A single value is selected automatically, none clears the preview, and otherwise the
            ' previous value is restored.
            If Lst_Valeurs.Items.Count = 1 Then
                Lst_Valeurs.SelectedIndex = 0
            ElseIf Lst_Valeurs.Items.Count = 0 Then
                Web_Apercu.Navigate(New Uri(Textes.PageVide))
                Lbl_Apercu.Text = Textes.Vide
            Else
                Lst_Valeurs.SelectedItem = Valeur
            End If
        End If
        ' New non-empty remarks are kept in the combo for reuse; duplicates are skipped.
        If Cbo_Remarque.Items.IndexOf(Remarque) = -1 And Remarque <> Textes.Vide Then
            Cbo_Remarque.Items.Add(Remarque)
        End If
        Cbo_Info1.Items.Clear()
        For i = 0 To Lst_Valeurs.Items.Count - 1
            Cbo_Info1.Items.Add(Trim(CStr(Lst_Valeurs.Items(CInt(i)))))
        Next
        ' RequeteBddTimbres still holds the update statement here, because the value list was
        ' reloaded through a separate command. The history therefore records the statement that
        ' was run.
        Me.Historiser(Id_Timbre, RequeteBddTimbres.CommandText, CStr(CallByName(sender, Textes.NomPropriete, CallType.Get)), 0, 0)
        joe = False
        MajEtatBoutons()
    End Sub

    ''' <summary>
    ''' Catal_Collec 0 checks Lst_Timbres and 1 checks Lst_Catalogue. Only the first two checks stop
    ''' early; the later messages overwrite MsgVerif3.
    ''' </summary>
    Private Sub VerifierSelection(ByVal sender As Object, ByVal e As EventArgs)
        If Catal_Collec = 0 And Lst_Collection.SelectedIndex = -1 And Lst_Timbres.SelectedIndex = -1 Then
            Lbl_Message.Text = Textes.MsgVerif1
            Exit Sub
        End If
        If Catal_Collec = 1 And Lst_Collection.SelectedIndex = -1 And Lst_Catalogue.SelectedIndex = -1 Then
            Lbl_Message.Text = Textes.MsgVerif2
            Exit Sub
        End If
        If Not Lst_Timbres.SelectedIndex = -1 Or Not Lst_Catalogue.SelectedIndex = -1 Then
            Lbl_Message.Text = Textes.MsgVerif3
        End If
        If Catal_Collec = 0 And Lst_Timbres.SelectedIndex = -1 And Not Lst_Collection.SelectedIndex = -1 Then
            Lbl_Message.Text = Textes.MsgVerif4
        End If
        If Catal_Collec = 1 And Lst_Catalogue.SelectedIndex = -1 And Not Lst_Collection.SelectedIndex = -1 Then
            Lbl_Message.Text = Textes.MsgVerif4
        End If
    End Sub

    Private Sub Dgv_EditerCellule(ByVal sender As Object, ByVal e As EventArgs)
        If Dgv_Timbres.SelectedCells.Count <> 0 Then
            ' Column 7 of the current row is selected before the keys are sent. SendKeys goes to
            ' the focused control, so the grid must have focus.
            Dgv_Timbres.Item(7, Dgv_Timbres.CurrentCell.RowIndex).Selected = True
            SendKeys.Send(Textes.ToucheEdition1)
            SendKeys.Send(Textes.ToucheEdition2)
        End If
    End Sub

    Private Sub Btn_Exporter_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Cbo_Pays.Items.Count <> 0 Then
            Dim Nom As Object = Cbo_Pays.SelectedItem
            If IsNothing(Nom) Then
                Nom = Textes.NomParDefaut
            End If
            If Txt_NomFichier.Enabled And Txt_NomFichier.Text <> Textes.Vide Then
                Nom = Txt_NomFichier.Text
            End If
            Dlg_Export.InitialDirectory = Dossier_Appli & Textes.DossierExport
            Dim Fichier As String
            Dim Type_Export As Object = Cbo_TypeExport.SelectedItem.ToString().Replace(Textes.MarqueurType, Textes.Vide)
            ' The proposed name is the country or typed name, the export type and today's date
            ' with its separators replaced, followed by the extension.
            Fichier = Trim(Nom.ToString().Replace(Textes.Marqueur, Textes.Vide).Replace(Textes.CarInterdit1, Textes.Separateur).Replace(Textes.CarInterdit2, Textes.Vide).Replace(Textes.CarInterdit3, Textes.Vide) + Textes.Separateur + Type_Export + Textes.Separateur + FormatDateTime(Today, DateFormat.ShortDate).Replace(Textes.SepDate, Textes.Separateur) + Textes.ExtFichier)
            Fichier = Fichier.Replace(Textes.CarInterdit4, Textes.Separateur)
            Dlg_Export.FileName = Fichier
            Dlg_Export.Filter = Textes.FiltreExport
            Dlg_Export.Title = Textes.TitreExport
            If Dlg_Export.ShowDialog() <> DialogResult.OK Then
                Me.Refresh()
                Exit Sub
            End If
            If Dlg_Export.FileName = Textes.Vide Then
                Me.Refresh()
                Exit Sub
            End If
            ' Only the last four characters are compared, so the uppercase extension constant must
            ' be exactly four characters long to ever match.
            If Strings.Right(Dlg_Export.FileName, 4).ToUpper() <> Textes.ExtFichierMaj Then
                Dlg_Export.FileName = Dlg_Export.FileName.ToString().Replace(Textes.ExtAutre, Textes.Vide)
                Dlg_Export.FileName &= Textes.ExtFichier
            End If
            ' The main connection is released before the copy and compaction, and it is reopened
            ' afterwards even when the export fails.
            BddTimbres.Close()
            BddTimbres.Dispose()
            Try
                Dim Dossier As Object = Mid(Dlg_Export.FileName, 1, InStrRev(Dlg_Export.FileName, Textes.SepDossier))
                Fichier = Mid(Dlg_Export.FileName, InStrRev(Dlg_Export.FileName, Textes.SepDossier) + 1, Len(Dlg_Export.FileName))
                Fichier = Fichier.Replace(Textes.ExtFichier, Textes.Vide)
                Fichier = Fichier.Replace(Textes.ExtFichierMaj, Textes.Vide)
                Fichier = Fichier.Replace(Textes.ExtAutre, Textes.Vide)
                Fichier = Fichier.Replace(Textes.Marqueur, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit5, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit6, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit7, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit8, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit1, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit9, Textes.Separateur)
                Fichier = Fichier.Replace(Textes.CarInterdit10, Textes.Vide)
                Fichier = Fichier.Replace(Textes.FinCritere, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit2, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit3, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit11, Textes.Vide)
                Fichier = Fichier.Replace(Textes.CarInterdit12, Textes.Vide)
                Dim Nom_Fichier As Object = Trim(Fichier) & Textes.ExtFichier
                Dim Nom_Table As Object = Nom_Fichier.ToString().Replace(Textes.ExtFichier, Textes.Vide)
                Me.Refresh()
                ' An existing file with the same name is overwritten.
                File.Copy(zf, CStr(Dossier + Nom_Fichier), True)
                BddExport = New System.Data.OleDb.OleDbConnection(CStr(Textes.ConnexionExport + Dossier + Nom_Fichier))
                BddExport.Open()
                Dim Commande As OleDb.OleDbCommand = BddExport.CreateCommand()
                Dim Requete As Object = zp.ToString()
                ' Catalogue entry 39 switches the criterion on the country position. For example,
                ' with a limit of "12", positions 0 to 11 use A and 12 onward use B. Val gives 0
                ' for non-numeric text, which sends every country to B.
                If Cbo_Catalogue.SelectedIndex = 39 And Cbo_Pays.SelectedIndex < Val(Txt_Limite.Text) Then
                    Requete = zp.Replace(Textes.ReqCritere, Textes.ReqCritereA)
                End If
                If Cbo_Catalogue.SelectedIndex = 39 And Cbo_Pays.SelectedIndex >= Val(Txt_Limite.Text) Then
                    Requete = zp.Replace(Textes.ReqCritere, Textes.ReqCritereB)
                End If
                ' If the marker is not found, InStr returns 0 and Mid with a start of 0 throws.
                ' That lands in the outer Catch, which shows the export error. Only 1024
                ' characters from the marker onward are kept.
                Dim Position As Object = InStr(1, CStr(Requete), Textes.ReqDebut)
                Requete = Mid(CStr(Requete), CInt(Position), 1024)
                Commande.CommandText = Textes.ReqExport1 + Nom_Table + Textes.ReqExport2 + Requete
                Commande.ExecuteNonQuery()
                Dim Reponse As MsgBoxResult
                ' Failures of these follow-up statements are ignored, so the export goes on
                ' without them.
                Try
                    Commande.CommandText = Textes.ReqExportSuite1
                    Commande.ExecuteNonQuery()
                    Commande.CommandText = Textes.ReqExportSuite2
                    Commande.ExecuteNonQuery()
                Catch ex As Exception
                End Try
                Reponse = MsgBox(Textes.MsgGarderColonnes1, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Textes.TitreGarderColonnes1)
                If Reponse = MsgBoxResult.No Then
                    Commande.CommandText = Textes.ReqSupprColonne + Nom_Table + Textes.ReqColonne1
                    Commande.ExecuteNonQuery()
                    Commande.CommandText = Textes.ReqSupprColonne + Nom_Table + Textes.ReqColonne2
                    Commande.ExecuteNonQuery()
                End If
                ' The second question is asked only for export type 0. Every other type always
                ' drops columns 3 and 4.
                Reponse = MsgBoxResult.No
                If Cbo_TypeExport.SelectedIndex = 0 Then
                    Reponse = MsgBox(Textes.MsgGarderColonnes2, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Textes.TitreGarderColonnes2)
                End If
                If Reponse = MsgBoxResult.No Then
                    Commande.CommandText = Textes.ReqSupprColonne + Nom_Table + Textes.ReqColonne3
                    Commande.ExecuteNonQuery()
                    Commande.CommandText = Textes.ReqSupprColonne2 + Nom_Table + Textes.ReqColonne4
                    Commande.ExecuteNonQuery()
                End If
                ' The export file is closed before compaction, which needs the database to have no
                ' open connection.
                BddExport.Close()
                BddExport.Dispose()
                CompacterBase(CStr(Dossier + Nom_Fichier))
                If File.Exists(Dossier_Appli & Textes.FichierTemp) Then
                    File.Delete(Dossier_Appli & Textes.FichierTemp)
                End If
            Catch ex As Exception
                MsgBox(Textes.MsgErreurExport, MsgBoxStyle.Exclamation, Textes.TitreErreurExport)
            End Try
            BddTimbres = New System.Data.OleDb.OleDbConnection(Textes.ConnexionBdd)
            BddTimbres.Open()
        End If
    End Sub

    ''' <summary>
    ''' Errors are swallowed, so the caller is never told whether compaction happened.
    ''' </summary>
    Private Sub CompacterBase(ByVal Chemin As String)
        Try
            BddTimbres.Close()
            BddTimbres.Dispose()
            If File.Exists(Dossier_Appli & Textes.FichierTemp) Then
                File.Delete(Dossier_Appli & Textes.FichierTemp)
            End If
            Me.Refresh()
            Dim Moteur As New DAO.DBEngine
            ' CompactDatabase will not write over an existing file, so the temporary file is
            ' deleted first. The compacted copy then replaces the original at the same path.
            Moteur.CompactDatabase(Chemin, Dossier_Appli & Textes.FichierTemp)
            File.Delete(Chemin)
            File.Copy(Dossier_Appli & Textes.FichierTemp, Chemin, True)
            Me.Refresh()
        Catch ex As Exception
        End Try
    End Sub


End Class
