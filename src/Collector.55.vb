Option Explicit On 
Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Dim CollecNEW As Boolean, Modifie_Selection As Boolean, Beep_Efface As Boolean
    Dim Btn_Second_Click

    Private Sub Btn_Del_after_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles ComboBox_ContextMenuStrip6.Click
        Dim Ctrl As Object = Me.ActiveControl
        If Ctrl.Text = "" Then Exit Sub
        Dim Selection As String = Ctrl.SelectedText
        If Selection = "" Then Exit Sub
        ' Replace changes every occurrence of the selected text in the control, not only the
        ' selected span.
        Ctrl.Text = Ctrl.Text.Replace(Selection, Selection.ToUpper)
        Ctrl.Text = Trim(Ctrl.Text)
    End Sub
    Private Sub Btn_Del_before_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles ComboBox_ContextMenuStrip7.Click
        Dim Ctrl As Object = Me.ActiveControl
        If Ctrl.Text = "" Then Exit Sub
        Dim Selection As String = Ctrl.SelectedText
        If Selection = "" Then Exit Sub
        ' The ";" is added after lowering, and Trim removes spaces only, so the ";" is kept.
        Ctrl.Text = Ctrl.Text.Replace(Selection, Selection.ToLower) + ";"
        Ctrl.Text = Trim(Ctrl.Text)
    End Sub
    'CHOIX du/des LOT/ 1 seul collec par  fichier
    Private Sub Btn_NEW_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Btn_NEW_Collec.Click
        ' The front image of the stamp is Chemin_Destination and its back image
        ' Chemin_Vers_Dupliquer (Collector.22's pair, which the album page's stamp sets).
        ' Acts only while the path holds no tab. Any file error is reported, but the lot set-up
        ' below still runs.
        If InStr(Chemin_Destination, vbTab) = 0 Then ' lot non encore choisi
            Try
                ' The path is taken as it is spelt: Windows ignores the case of a file name, Mono
                ' does not, so a lower-cased path would miss the image.
                If System.IO.File.Exists(Chemin_Destination) = True Then System.IO.File.Delete(Chemin_Destination)
                ' Replace runs before ToLower, so only an upper-case ".DB1" is mapped to ".txt".
                If System.IO.File.Exists(Chemin_Destination.Replace(".DB1", ".txt").ToLower) = False Then 'Vérifie si le modèle existe pas lorsque l'on commence un lot
                    Call Copy_Model_Collec("Modele_Collec")
                End If
                ' Efface les fichiers Collecteur
                Dim Effacer As String = Chemin_Destination.ToLower.Replace(".dll", ".dbf")
                If System.IO.File.Exists(Effacer) = True Then
                    System.IO.File.Delete(Effacer)
                End If
            Catch ex As Exception
                MsgBox("Vous ne pouvez pas pas générer de fichier catalogue.", MsgBoxStyle.Exclamation, "Pb Machine")
            End Try
            zl = Dossier_Appli & "\Collecteur_Load.SchNEWLot"
            Label_ListeTimbresInfoOrigine.Text = Chemin_Destination & " Pos 1"
            CptDos = 0
            Album_Dossier_Album_Amont1(Nothing, Nothing)

            Catal_Collec = 0
            Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
            CollecNEW = True
        End If
    End Sub
    Private Sub Btn_EDIT_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Btn_EDIT_Collec.Click
        If InStr(Chemin_Vers_Dupliquer, vbTab) = 0 Then ' lot non encore choisi faire cela sur les 2 boutons
            Try
                If System.IO.File.Exists(Chemin_Vers_Dupliquer) = True Then
                    System.IO.File.Delete(Chemin_Vers_Dupliquer)
                End If
                If System.IO.File.Exists(Chemin_Destination.Replace(".DB1", ".txt").ToLower) = False Then 'Vérifie si le modèle existe pas lorsque l'on commence un lot
                    Call Copy_Model_Collec("Modele_Collec")
                End If
                ' Efface les fichiers Collecteur
                Dim Effacer As String = Chemin_Vers_Dupliquer.ToLower.Replace(".dll", ".dbf")
                If System.IO.File.Exists(Effacer) = True Then
                    System.IO.File.Delete(Effacer)
                End If
            Catch ex As Exception
                MsgBox("Vous ne pouvez pas pas générer de fichier catalogue.", MsgBoxStyle.Exclamation, "Pb Machine")
            End Try
            zl = Dossier_Appli & "\Collecteur_Load.SchEDITLot"

            Label_ListeTimbresInfoOrigine.Text = Chemin_Vers_Dupliquer & " Pos 1"
            ' CptDos is 1 for edit and 0 for a new lot.
            CptDos = 1
            Album_Dossier_Album_Aval1(Nothing, Nothing)

            Catal_Collec = 0
            Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub
    Private Sub Btn_Del_Lot_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Btn_DEL_Collec.Click
        Label_ListeTimbresInfoOrigine.Text = "Delete Lots"
        Me.Cursor = Cursors.WaitCursor
        Dim Chemin_Coll0This_Model As String = Dossier_Appli & "\Collecteur_Models\" & Choix_Pays & ".dbf\"
        Dim x, nb As Object, p, j, N As Integer, indices(), Liste_Item1(), Temp(), Liste_Item2() As Object, indices2() As Integer
        x = Liste_Années.SelectedItems.Count - 1

        ReDim Liste_Item1(x)
        ' Indices are copied before the loop because reselecting each lot below changes
        ' SelectedIndices.
        ReDim indices(x)
        Liste_Années.SelectedItems.CopyTo(Liste_Item1, 0)
        Liste_Années.SelectedIndices.CopyTo(indices, 0)
        For p = 0 To x ' Déselection 1 à 1 des noms des lots à supprimer
            Beep_Efface = True
            Liste_Années.ClearSelected()
            Beep_Efface = False
            ' Selecting one lot alone makes the list handlers refill the piece and
            ' catalogue-number lists read below.
            Liste_Années.SelectedIndex = indices(p)

            nb = Liste_Timbres.Items.Count - 1
            ReDim Temp(nb)
            ReDim Liste_Item2(nb)
            ReDim indices2(nb)
            Liste_Timbres.Items.CopyTo(Liste_Item2, 0)
            For j = 0 To nb ' Declare en tableau (Liste_Item2) tous les items de la liste de pièce
                indices2(j) = j
            Next
            ' indices2 only holds 0..nb, so Temp(j) is item j of ListBox_Clés_Timbres. That list
            ' needs at least as many items as Liste_Timbres.
            For j = 0 To nb
                Temp(j) = ListBox_Clés_Timbres.Items.Item(indices2(j)) ' tableau avec la liste des n° catalogue
            Next

            ' Using disposes BddTimbres at the end of each lot, which is why it is recreated and
            ' reopened below. On the first pass it must already be open, or BeginTransaction
            ' throws.
            Using BddTimbres 'fait avec la bdd Access ADO
                Try
                    ConnectBddTimbres = BddTimbres.BeginTransaction()
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    If Choix_Pays <> "" And Choix_Lot = "" Then
                        For N = 0 To UBound(Temp)
                            RequeteBddTimbres.CommandText = "SELECT Pays, NumTechTimbre, VarNumTechat, Nb_Clichés_Pays, 4Cat , Cadre_Cat FROM CATALOGUE WHERE Catalogue.Numéro=?"
                            RequeteBddTimbres.Parameters.Clear()
                            RequeteBddTimbres.Parameters.AddWithValue("?", CStr(Temp(N)))
                            Dim Lecture As System.Data.OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader
                            Lecture.Read()
                            Dim nbveux As String = Lecture.GetValue(0).ToString
                            Dim Nb_Clichés_Pays As Integer = Lecture.GetValue(3)
                            Dim Nom_Fich1 As String = "\" & Lecture.GetValue(2).ToString & ".DB1"
                            Dim Nom_Fich2 As String = "\" & Lecture.GetValue(2).ToString & ".DB2"
                            Lecture.Close()
                            RequeteBddTimbres.Parameters.Clear()
                            ' Resets only stamps that are counted and have a .DB1 or .DB2 file in
                            ' the country's model folder.
                            If Nb_Clichés_Pays > 0 And (System.IO.File.Exists(Chemin_Coll0This_Model + Nom_Fich1) Or System.IO.File.Exists(Chemin_Coll0This_Model + Nom_Fich2)) Then
                                ' Masks the country: 5 characters or fewer become "*****", 6 gain
                                ' a trailing "*" ("FRANCE" gives "FRANCE*"), and 7 get their last
                                ' character replaced. Longer values are kept as they are.
                                If nbveux.Length <= 5 Then nbveux = "*****"
                                If nbveux.Length = 6 Then nbveux = nbveux + "*"
                                If nbveux.Length = 7 Then Mid(nbveux, 7, 1) = "*"

                                RequeteBddTimbres.CommandText = "UPDATE CATALOGUE SET Pays=?, Nb_Clichés_Pays=0 WHERE Catalogue.Numéro=?"
                                RequeteBddTimbres.Parameters.Clear()
                                RequeteBddTimbres.Parameters.AddWithValue("?", nbveux)
                                RequeteBddTimbres.Parameters.AddWithValue("?", CStr(Temp(N)))
                                RequeteBddTimbres.ExecuteNonQuery()
                                RequeteBddTimbres.Parameters.Clear()
                            End If
                        Next
                    End If

                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ErrTrans As Exception
                    ' Any error, including no row for a number (GetValue then throws), leaves this
                    ' lot's updates uncommitted and is shown. The loop then goes on to the next lot.
                    BddTimbres.Close()
                    MsgBox(ErrTrans.Message, MsgBoxStyle.Exclamation)
                End Try
            End Using
            BddTimbres = New System.Data.OleDb.OleDbConnection(Trad.StockCar(37))
            BddTimbres.Open()

        Next
        Liste_Années.ClearSelected()
        Modifie_Selection = True
        ' Setting SelectedIndex on a multi-select list adds to the selection, so this rebuilds the
        ' selection the user had before the loop.
        For p = x To 0 Step -1
            Liste_Années.SelectedIndex = indices(p)
        Next
        Modifie_Selection = False
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Cptr_Dos_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_Exportcsv.Click
        Dim i, name, petit_nom, dest
        Dim name2 As String, deb As String, fin As String
        Dim Grille_Save As System.Windows.Forms.SaveFileDialog
        Dim Sortie_Fich As System.IO.StreamWriter
        If ListBox_Pays_Lots.Items.Count = 0 Then Exit Sub
        If DataGrid_Listes.Rows.Count = 0 Then
            Bouton_Suivant.Enabled = False
            Exit Sub
        End If
        If ComboBox_Texte_Saisi.Text = "" And ListBox_Recherches.SelectedIndex = 15 Then Exit Sub
        name = ListBox_Pays_Lots.SelectedItem
        If IsNothing(name) = True Then name = "random"
        If ComboBox_Texte_Saisi.Enabled = True And ComboBox_Texte_Saisi.Text <> "" Then name = ComboBox_Texte_Saisi.Text
        SaveFileDialog1.InitialDirectory = Dossier_Appli & "\Collecteur_Files_Coll"

        ' ListBox_Années must have a selected item, or ToString throws here.
        petit_nom = ListBox_Années.SelectedItem.ToString.Replace(" ", "")
        name2 = Trim(name.ToString.Replace(".DBF", "").Replace(";", " ").Replace("\", "").Replace("_", "") + " " + petit_nom + " " + FormatDateTime(Today, DateFormat.ShortDate).Replace(".dbf\", " ") + ".txt")
        name2 = name2.Replace(" *", " ")
        SaveFileDialog1.FileName = name2
        SaveFileDialog1.Filter = "Fichiers texte (*.TXT)|*.TXT"
        SaveFileDialog1.Title = "Titre à la création du fichier"
        If SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Me.Refresh()
            Exit Sub
        Else
            If SaveFileDialog1.FileName = "" Then
                Me.Refresh()
                Exit Sub
            End If
        End If
        ' A name not ending in .TXT loses its dots and gets ".txt" added. Grille_Save is the same
        ' dialog object, not a copy.
        If Microsoft.VisualBasic.Right(SaveFileDialog1.FileName, 4).ToUpper <> ".TXT" Then
            SaveFileDialog1.FileName = SaveFileDialog1.FileName.ToString.Replace(".", "")
            Grille_Save = SaveFileDialog1
            SaveFileDialog1.FileName = Grille_Save.FileName + ".txt"
        End If
        ' deb keeps the folder with its trailing backslash. For "C:\Exp\Fr-ance;Lot.txt", fin ends
        ' as "France Lot" and the export goes to "C:\Exp\France Lot.txt". The dialog gives the
        ' system's own separator ("\" on Windows, "/" under Mono on Linux).
        deb = Mid(SaveFileDialog1.FileName, 1, InStrRev(SaveFileDialog1.FileName, IO.Path.DirectorySeparatorChar))
        fin = Mid(SaveFileDialog1.FileName, InStrRev(SaveFileDialog1.FileName, IO.Path.DirectorySeparatorChar) + 1, Len(SaveFileDialog1.FileName))
        fin = fin.Replace(".txt", "")
        fin = fin.Replace(".TXT", "")
        fin = fin.Replace(".", "")
        fin = fin.Replace(".DBF", "")
        fin = fin.Replace("-", "")
        fin = fin.Replace("&", "")
        fin = fin.Replace("'", "")
        fin = fin.Replace("é", "")
        fin = fin.Replace(";", " ")
        fin = fin.Replace(",", " ")
        fin = fin.Replace("CatGrille ", "")
        fin = fin.Replace("CatGrille", "")
        fin = fin.Replace("\", "")
        fin = fin.Replace("_", "")
        fin = fin.Replace("_20", "")
        fin = fin.Replace("/", "")
        fin = fin.Replace("\", "")
        fin = fin.Replace(".dbf\", "")
        fin = fin.Replace("_20", "")
        fin = fin.Replace("*", "")
        fin = fin.Replace("?", "")
        fin = fin.Replace("<", "")
        fin = fin.Replace(">", "")
        fin = fin.Replace("|", "")
        fin = fin.Replace("""", "")
        fin = fin.Replace("\", "")
        fin = fin.Replace("_", "")
        fin = fin.Replace("/", "")
        fin = fin.Replace(".DBF", "")
        dest = Trim(fin) + ".txt"
        Try
            ' Overwrites any existing file and writes UTF-8 with a byte order mark.
            Sortie_Fich = New System.IO.StreamWriter(deb + dest, False, System.Text.Encoding.UTF8)
            Me.Cursor = Cursors.WaitCursor
            Btn_Second_Click = True
            DataGrid_Listes.Enabled = False
            ListBox_Pays_Lots.Enabled = False
            ListBox_Années.Enabled = False
            ListBox_Recherches.Enabled = False
            Btn_NEW_Collec.Enabled = False
            Btn_EDIT_Collec.Enabled = False
            Bouton_Suivant.Enabled = False
            Btn_DEL_Collec.Enabled = False
            DataGrid_Listes.Enabled = False
            DataGrid_Listes.Visible = False
            ' Part 0 of the saved title is skipped and empty parts are not written. There must be
            ' at least one tab, or Split_Titre(1) throws and the access-refused message is shown.
            Dim Split_Titre As String() = Split(Texte_Temp2, vbTab)
            Dim U As Integer
            Dim f As Object = Split_Titre.Length
            Split_Titre(1) = Split_Titre(1) & vbTab & Nb_Cat.Text & vbTab
            For U = 1 To f - 1
                If Split_Titre(U).ToString <> "" Then
                    Sortie_Fich.WriteLine(Split_Titre(U))
                End If
            Next
            Sortie_Fich.WriteLine("")
            ' The header lists columns 17 and 20 first, as each data row does.
            Dim Text_format As String = "<h3>" + DataGrid_Listes.Columns(17).HeaderText + "</td>" + DataGrid_Listes.Columns(20).HeaderText + "</td>"
            ' The grid needs at least 21 columns, because columns 17, 18 and 20 are read directly.
            For i = 1 To DataGrid_Listes.ColumnCount - 8
                Text_format = Text_format + CStr(DataGrid_Listes.Columns(i).HeaderText) + "</td>"
            Next
            Text_format = Text_format + DataGrid_Listes.Columns(18).HeaderText
            Sortie_Fich.WriteLine(Text_format)
            For L As Integer = 0 To DataGrid_Listes.RowCount - 1
                ' Only rows left visible by the current filter are exported. A cell with no value
                ' throws and ends the export with the error message.
                If DataGrid_Listes.Rows(L).Visible = True Then
                    ' Fields are joined with "</td>", so that marker and tabs inside a cell become
                    ' ";". In VB "\n" is a backslash and an n, not a line break. Data rows start
                    ' with columns 17 and 20.
                    Text_format = DataGrid_Listes.Item(17, L).Value.ToString + "</td>" + DataGrid_Listes.Item(20, L).Value.ToString + "</td>"

                    For i = 1 To DataGrid_Listes.ColumnCount - 8
                        Text_format = Text_format + DataGrid_Listes.Item(i, L).Value.ToString.Replace("</td>", ";").Replace(vbTab, ";").Replace("\n", ";") + "</td>"
                    Next
                    Sortie_Fich.WriteLine(Text_format + DataGrid_Listes.Item(18, L).Value.ToString.Replace("</td>", ";").Replace(vbTab, ";").Replace("\n", ";"))
                End If
            Next
            Sortie_Fich.Flush()
            Sortie_Fich.Close()
        Catch ex As Exception
            MsgBox("Le fichier " + dest + " a été refusé par Windows car il est déjà ouvert ou bien est en lecture seule." + vbTab + "Changez le nom ou bien fermez le autre programme accédant à ce fichier.", MsgBoxStyle.Exclamation, "Accès refusé")
        End Try
        ' Controls are re-enabled whether or not the export succeeded.
        Me.Cursor = Cursors.Default
        Pnl_Export.Visible = False
        ListBox_Pays_Lots.Enabled = True
        ListBox_Années.Enabled = True
        ListBox_Recherches.Enabled = True
        Btn_NEW_Collec.Enabled = True
        Btn_EDIT_Collec.Enabled = True
        Bouton_Suivant.Enabled = True
        Btn_DEL_Collec.Enabled = True
        DataGrid_Listes.Enabled = True
        DataGrid_Listes.Visible = True
    End Sub
    ' A new choice of years: after the search runs again (Collector.16), the heading is kept in
    ' Texte_Temp2 and TextBox_Résultat shows the reference of the choice (a click on it brings the
    ' heading back, Collector.62).
    Private Sub Btn_Rest_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles ListBox_Années.SelectedIndexChanged
        ' Texte_Temp2 takes the title as it was before this click rebuilds it, and the export
        ' reads it from there.
        Texte_Temp2 = TextBox_Résultat.Text
        If ListBox_Recherches.SelectedIndex = -1 Then Bouton_Suivant.Enabled = False : Exit Sub
        If DataGrid_Listes.Rows.Count = 0 Then
            Bouton_Suivant.Enabled = False
        End If

        If Choix_Pays_Lots2 <> "" Then

            Dim Plage_Pays As Object = CStr(ListBox_Années.SelectedItem)
            If ListBox_Années.SelectedItems.Count <> 1 And ListBox_Années.SelectedIndex <> 0 Then
                Dim Dernier As String = "zz_nb_null"
                Dim Pays_Item As String
                For Each Pays_Item In ListBox_Années.SelectedItems
                    ' Dernier only changes when an item compares greater than "zz_nb_null".
                    If Pays_Item > Dernier Then Dernier = Pays_Item
                Next

                Plage_Pays = CStr(ListBox_Années.SelectedItem) + " à " + Dernier
            End If
            Dim Pa As String = ComboBox_Texte_Saisi.Text
            If ListBox_Recherches.SelectedIndex = 15 Then ' sélection par pages sans tri Pays
                ' Right(..., Length - 5) drops the 5-character prefix of the sort entry, so "03 -
                ' Par date" gives "Par date".
                TextBox_Résultat.Text = "Pays " + Pa + " " + CStr(ListBox_Années.SelectedItem) + " " + Microsoft.VisualBasic.Right(CStr(ListBox_Recherches.SelectedItem), ListBox_Recherches.SelectedItem.ToString.Length - 5) + " Sans tri Pays"
                Exit Sub
            End If
            If Liste_Pays.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                TextBox_Résultat.Text = "Pays " + CStr(ListBox_Pays_Lots.SelectedItem) + " " + Plage_Pays + " " + Microsoft.VisualBasic.Right(CStr(ListBox_Recherches.SelectedItem), ListBox_Recherches.SelectedItem.ToString.Length - 5) + " - " + vbTab + "_VD_" + Dossier_Appli & "\Collecteur_Files_Coll"
            End If
            ' If both history lists hold the lot, this second assignment wins with the same text.
            If Liste_Lots_Thèmes.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                TextBox_Résultat.Text = "Pays " + CStr(ListBox_Pays_Lots.SelectedItem) + " " + Plage_Pays + " " + Microsoft.VisualBasic.Right(CStr(ListBox_Recherches.SelectedItem), ListBox_Recherches.SelectedItem.ToString.Length - 5) + " - " + vbTab + "_VD_" + Dossier_Appli & "\Collecteur_Files_Coll"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the model file named Modele (in the program folder) to the model file of the lot
    ''' being started: the file beside the front image Chemin_Destination whose ".DB1" becomes
    ''' ".txt", the one Btn_NEW_Click and Btn_EDIT_Click look for. A missing model copies nothing.
    ''' </summary>
    Private Sub Copy_Model_Collec(ByVal Modele As String)
        Dim Fichier_Modele As String = Dossier_Appli & "\" & Modele
        If System.IO.File.Exists(Fichier_Modele) = False Then Exit Sub
        System.IO.File.Copy(Fichier_Modele, Chemin_Destination.Replace(".DB1", ".txt").ToLower, True)
    End Sub
    Private Sub ClearSup_Click(ByVal e As Object, ByVal o As System.EventArgs)
        If Txt_Couper.Text <> "" Then
            Txt_Coller.Text = Txt_Couper.Text
            ' Handlers called with Nothing must not use their sender or event arguments.
            Txt_Clipboard0_KeyDown(Nothing, Nothing)
            Txt_Coller.Focus()
            Txt_Coller.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Copie le texte du résumé des recherches dans le presse-papiers.
    ''' </summary>
    Private Sub Txt_Clipboard0_KeyDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox_Résultat.Text <> "" Then Clipboard.SetText(TextBox_Résultat.Text)
    End Sub

End Class
