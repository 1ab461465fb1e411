Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

#Region "Bouton Modifier et fonctions privées associées"

    ''' <summary>
    ''' For every entry of Liste_Timbres, runs the four-parameter lookup inside one transaction, and
    ''' inserts the key at the same index of ListBox_Clés_Timbres into tblChoixBDD when the lookup
    ''' returns no row. Both lists are read by the same index, so they must hold the same count in
    ''' the same order.
    ''' </summary>
    Private Sub OpenDBAndUpdateSelectedItems(ByVal Reference As String, ByVal Critere As String, ByVal Value As String)

        Dim i As Integer

        Me.Cursor = Cursors.WaitCursor

        ' Both snapshots are taken before the loop. A size of Count - 1 gives zero-length arrays
        ' on an empty list; the loop is then skipped and an empty transaction is committed.
        Dim OldValue(Liste_Timbres.Items.Count - 1) As Object
        Dim item(Liste_Timbres.Items.Count - 1) As Object

        Liste_Timbres.Items.CopyTo(OldValue, 0)
        ListBox_Clés_Timbres.Items.CopyTo(item, 0)

        ' The Using block disposes BddTimbres when it ends, whether the Try succeeded or failed.
        ' That is why a new connection is built and opened after it, so the shared field is open
        ' again for the next caller.
        Using BddTimbres

            Try
                'Mettre les valeurs d'origine de la liste de modification dans la base de données
                ConnectBddTimbres = BddTimbres.BeginTransaction
                ' OleDb refuses to execute a command on a connection with a pending local
                ' transaction unless the command is given that transaction as well as the
                ' connection.
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                For i = 0 To Liste_Timbres.Items.Count - 1

                    'Rercherche dans la base de donnée si l'UEN existe
                    RequeteBddTimbres.Parameters.Clear()
                    RequeteBddTimbres.CommandText = Requete_Simple1 & Requete_Simple2 & Requete_Simple3 & Requete_Simple4
                    ' OleDb binds "?" placeholders by position, not by name, so the order of these
                    ' four AddWithValue calls must follow the placeholder order in the
                    ' concatenated query text.
                    RequeteBddTimbres.Parameters.AddWithValue("?", Reference)
                    RequeteBddTimbres.Parameters.AddWithValue("?", Critere)
                    RequeteBddTimbres.Parameters.AddWithValue("?", Value)
                    RequeteBddTimbres.Parameters.AddWithValue("?", CStr(OldValue(i)))
                    Dim reader As OleDbDataReader = RequeteBddTimbres.ExecuteReader()
                    ' Only HasRows is used to decide on the insert. The reader must be closed
                    ' before ExecuteNonQuery runs on the same connection, hence the Close inside
                    ' the branch.
                    reader.Read()
                    'Si l'UEN n'existe pas dans la base de donnée ajouter une ligne
                    If reader.HasRows = False Then
                        reader.Close()
                        RequeteBddTimbres.Parameters.Clear()
                        ' The column name comes from GetStringSQL(Critere) and the rest of the
                        ' statement from Requete_Insert2, which takes exactly one positional
                        ' value.
                        RequeteBddTimbres.CommandText = "INSERT INTO tblChoixBDD(" + GetStringSQL(Critere) + Requete_Insert2
                        RequeteBddTimbres.Parameters.AddWithValue("?", CStr(item(i)))
                        RequeteBddTimbres.ExecuteNonQuery()
                    End If
                    reader.Close()

                Next

                'Valider la transaction
                RequeteBddTimbres.Parameters.Clear()
                ' The commit is reached only after every iteration succeeded. Any exception jumps
                ' to the Catch, so no part of the batch is committed, and the user sees the error
                ' text.
                ConnectBddTimbres.Commit()
                BddTimbres.Close()

            Catch ex As Exception
                RequeteBddTimbres.Parameters.Clear()
                BddTimbres.Close()
                MessageBox.Show("La modification n'a pas été enregistrée : " & ex.Message)
            End Try

        End Using

        'Recherche de la base de données dans les lignes de code MSAccess
        BddTimbres = New OleDbConnection(Connexion_BDD1)
        BddTimbres.Open()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Works like OpenDBAndUpdateSelectedItems but only on the selected rows, with the names
    ''' swapped. Here item holds the selected display texts, which go into the lookup after
    ''' Ancien_Item. OldValue holds the keys at the same indices, which go into the insert.
    ''' </summary>
    Private Sub UpdateDBWithSelectedItems(ByVal Reference As String, ByVal Critere As String, ByVal Ancien_Item As String)

        Dim i As Integer

        Me.Cursor = Cursors.WaitCursor

        Dim OldValue(Liste_Timbres.SelectedItems.Count - 1) As Object
        Dim item(Liste_Timbres.SelectedItems.Count - 1) As Object
        Dim selectedIndexes(Liste_Timbres.SelectedItems.Count - 1) As Integer

        Liste_Timbres.SelectedItems.CopyTo(item, 0)
        ' Both selection collections list the selection in index order, so item(i) and
        ' selectedIndexes(i) describe the same row.
        Liste_Timbres.SelectedIndices.CopyTo(selectedIndexes, 0)

        For i = 0 To Liste_Timbres.SelectedItems.Count - 1
            OldValue(i) = ListBox_Clés_Timbres.Items.Item(selectedIndexes(i))
        Next i

        Using BddTimbres

            Try
                'Mettre les valeurs d'origine de la liste de modification dans la base de données
                ConnectBddTimbres = BddTimbres.BeginTransaction
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                For i = 0 To Liste_Timbres.SelectedItems.Count - 1

                    ' The lookup is done only when exactly one year is selected. With none or
                    ' several selected, every selected key is inserted unchecked: for example,
                    ' three stamps selected with two years selected gives three inserts.
                    If Liste_Années.SelectedItems.Count = 1 Then
                        RequeteBddTimbres.Parameters.Clear()
                        RequeteBddTimbres.CommandText = Requete_Simple1 & Requete_Simple2 & Requete_Simple3 & Requete_Simple4
                        RequeteBddTimbres.Parameters.AddWithValue("?", Reference)
                        RequeteBddTimbres.Parameters.AddWithValue("?", Critere)
                        RequeteBddTimbres.Parameters.AddWithValue("?", Ancien_Item)
                        RequeteBddTimbres.Parameters.AddWithValue("?", CStr(item(i)))
                        Dim reader As OleDbDataReader = RequeteBddTimbres.ExecuteReader()
                        reader.Read()
                        If reader.HasRows = False Then
                            reader.Close()
                            'Mettre les valeurs d'origine de la liste de modification dans la base de données
                            RequeteBddTimbres.Parameters.Clear()
                            RequeteBddTimbres.CommandText = "INSERT INTO tblChoixBDD(" + GetStringSQL(Critere) + Requete_Insert2
                            RequeteBddTimbres.Parameters.AddWithValue("?", CStr(OldValue(i)))
                            RequeteBddTimbres.ExecuteNonQuery()
                        End If
                        reader.Close()

                    Else
                        'Mettre les valeurs d'origine de la liste de modification dans la base de données
                        RequeteBddTimbres.Parameters.Clear()
                        RequeteBddTimbres.CommandText = "INSERT INTO tblChoixBDD(" + GetStringSQL(Critere) + Requete_Insert2
                        RequeteBddTimbres.Parameters.AddWithValue("?", CStr(OldValue(i)))
                        RequeteBddTimbres.ExecuteNonQuery()

                    End If
                Next

                'Valider la transaction
                RequeteBddTimbres.Parameters.Clear()
                ConnectBddTimbres.Commit()
                BddTimbres.Close()

            Catch ex As Exception
                RequeteBddTimbres.Parameters.Clear()
                BddTimbres.Close()
                MessageBox.Show("La modification n'a pas été enregistrée : " & ex.Message)
            End Try

        End Using

        'Recherche de la base de données dans les lignes de code MSAccess
        BddTimbres = New OleDbConnection(Connexion_BDD1)
        BddTimbres.Open()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs when the pointer enters the edit button and rebuilds the explanatory label from the
    ''' criteria boxes. Throughout, "#" marks a box that holds no value.
    ''' </summary>
    Private Sub togglePopup_Modif(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bouton_Modifier.MouseEnter
        'Tooltip du bouton modif
        'Tooltip dynamique suivant si le texte inclus dans la textbox est null la fonction modif est inactive
        Composant_Actif = Me.ActiveControl.Name
        Label_ListeTimbresInfoOrigine.Text = ToolTip_Aide.GetToolTip(Bouton_Modifier).Replace("#", " " & "#")
        ' ToUpper makes the UEN test case-insensitive. In that case the button is disabled and the
        ' label explains why.
        If Recherche_type.Text.ToUpper = "UEN" Then
            Bouton_Modifier.Enabled = False
            Label_ListeTimbresInfoOrigine.Text = "La modification de l'UEN n'est pas possible"
        Else
            ' Example: Critere1 "Pays", Critere2 "#", Critere3 "Type", Recherche_type "France"
            ' gives "La modification affectera : Pays - Type de France" followed by a line break.
            Label_ListeTimbresInfoOrigine.Text = "La modification affectera : "
            If Critere1.Text <> "#" Then
                Label_ListeTimbresInfoOrigine.Text += Critere1.Text
            End If
            If Critere2.Text <> "#" Then
                Label_ListeTimbresInfoOrigine.Text += " - " & Critere2.Text
            End If
            If Critere3.Text <> "#" Then
                Label_ListeTimbresInfoOrigine.Text += " - " & Critere3.Text
            End If
            ' This test and the next both need Critere1 set, and they differ only on whether
            ' Recherche_type is "#". At most one of them appends its " de ..." suffix.
            If Critere1.Text <> "#" And Recherche_type.Text = "#" Then
                Label_ListeTimbresInfoOrigine.Text += " de " & Critere1.Text & " " & vbCrLf
            End If
            If Critere1.Text <> "#" And Recherche_type.Text <> "#" Then
                Label_ListeTimbresInfoOrigine.Text += " de " & Recherche_type.Text & vbCrLf
            End If

            ' When one of these four tests matches, it replaces the whole text built above, and
            ' the first match wins. Each test needs zx other than "#", and the first two also need
            ' more than one selected stamp.
            If combo_item.SelectedIndex <> -1 And Recherche_type.Text <> "#" And zx <> "#" And Liste_Timbres.SelectedItems.Count > 1 Then
                Label_ListeTimbresInfoOrigine.Text = "La modification concernera tous les items de la fenêtre item sélectionnés et associés à " + Recherche_type.Text + " " + vbCrLf
            ElseIf Liste_Années.SelectedIndex <> -1 And Recherche_type.Text = "#" And zx <> "#" And Liste_Timbres.SelectedItems.Count > 1 Then
                Label_ListeTimbresInfoOrigine.Text = "La modification concernera toutes les références de la fenêtre référence sélectionnées" & Critere1.Text & vbCrLf
            ElseIf Liste_Années.SelectedIndex <> -1 And Recherche_type.Text <> "#" And zx <> "#" And Choix_Référence <> "#" Then
                Label_ListeTimbresInfoOrigine.Text = "La modification concernera tous les items de la fenêtre item sélectionnés et associés à " + Recherche_type.Text + " "
            ElseIf Liste_Années.SelectedIndex <> -1 And Recherche_type.Text <> "#" And zx <> "#" And Choix_Référence = "#" Then
                Label_ListeTimbresInfoOrigine.Text = "La modification concernera toutes les valeurs de la liste item sélectionné " & zx & " de " & Recherche_type.Text & " "
            End If
        End If
    End Sub

#End Region

End Class
