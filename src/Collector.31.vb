' Menu handlers gather the database keys of the selected stamps from one of several list boxes,
' then pass them to MarqueColle, MarqueColleDetruit or MiseAJourEtat to rewrite each stamp's state
' record. After that they refresh the lists and rebuild the selection by key. MarqueColle and
' MarqueColleDetruit read a state string for each key, overwrite its sixth character and write it
' back together with Champ(7) and Champ(8), all in one transaction on the shared BddTimbres
' connection. ColleLotsComplets and ColleLotsCompletsDetruit do the same work for every stamp of
' each selected entry of Liste_Années, with one transaction per entry. Each database helper
' disposes BddTimbres and then opens a new connection, so it is open again for the next caller.
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits Form

#Region " PROCEDURES D'EVENEMENTS "

#Region " FLECHES - COLLER -> DETRUIT "

    ''' <summary>
    ''' Updates every selected stamp of Liste_Timbres through MarqueColleDetruit, then refreshes the
    ''' views and reselects the same stamps. Keys, not positions, are kept in TableauCatalogue so
    ''' that the selection can be found again after the refresh calls below. With nothing selected,
    ''' Nbre is -1, the array is empty and MarqueColleDetruit commits an empty transaction.
    ''' </summary>
    Private Sub ColleSerieResteHorSerieDetruit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenu_Oblitéré.Click

        Me.Cursor = Cursors.WaitCursor

        ' Lecture_base and Bloqué are raised before any database work and are not lowered anywhere
        ' in this file.
        Lecture_base = True

        Bloqué = True

        Dim Nbre As Integer = Liste_Timbres.SelectedItems.Count - 1

        ' VB array bounds are upper indexes, so this array holds Nbre + 1 slots; for example,
        ' three selected items give Nbre = 2 and slots 0 to 2.
        Dim TableauCatalogue(Nbre) As Object

        Dim B As Integer

        For NbreOeuvres As Integer = 0 To Nbre

            ' 뀭꿛 must stay parallel to Liste_Timbres, because a list position is used
            ' directly as an index into it.
            TableauCatalogue(NbreOeuvres) = 뀭꿛(Liste_Timbres.SelectedIndices(NbreOeuvres))

        Next

        ' MarqueColleDetruit reopens BddTimbres before it returns, so the calls below can use the
        ' connection again.
        Call MarqueColleDetruit(TableauCatalogue, Nbre)

        Niveau_de_choix = ""

        Call Se_positionner_sur_nouvelle_ligne_numéro()

        ' Passing Nothing for sender and e runs the handler directly, as though its list selection
        ' had changed.
        Call Reference_SelectedIndexChanged(Nothing, Nothing)

        ' Cliquer_RadioButton is True only while the selection is rebuilt.
        ' Objets_pour_vignette_SelectedIndexChanged then runs once with the final selection.
        Cliquer_RadioButton = True

        ' This index is looked up in ListBox_Clés_Timbres but applied to Liste_Timbres, so both
        ' lists must hold the same items in the same order. If an item is not found, IndexOf
        ' returns -1, and assigning -1 clears the whole selection built so far.
        For B = Nbre To 0 Step -1

            Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(TableauCatalogue(B))

        Next

        Cliquer_RadioButton = False

        Call Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

        Cadre_Type_de_document.Enabled = True

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Applies MarqueColleDetruit to the selection of one of three lists, chosen by 뀭꿿, then calls
    ''' the refresh handler of that list. Each branch builds its key array the same way as
    ''' ColleSerieResteHorSerieDetruit_Click, but it does not rebuild the selection afterwards and
    ''' leaves the cursor unchanged.
    ''' </summary>
    Private Sub ColleUnChoixDetruit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenu_Oblitéré2.Click

        Lecture_base = True

        Bloqué = True

        Select Case 뀭꿿

            Case ""

                ' Nbre is declared As Object, so the array bound and the loop limit are converted
                ' at run time; with no selection it holds -1 and the array is empty.
                Dim Nbre As Object = Liste_Timbres2.SelectedItems.Count - 1

                Dim TableauHorSerie(Nbre) As Object

                For NbreHorSerie As Integer = 0 To Nbre

                    ' 뀭꿤, 뀭뀔 and 뀭뀄 are indexed by list position and must
                    ' stay parallel to their lists.
                    TableauHorSerie(NbreHorSerie) = 뀭꿤(Liste_Timbres2.SelectedIndices(NbreHorSerie))

                Next

                Call MarqueColleDetruit(TableauHorSerie, Nbre)

                ' Each branch ends with the handler tied to the list it read its keys from.
                Call Choix_pays_mat(Nothing, Nothing)

            Case ""

                Dim Nbre As Object = ListBox_Mancoliste.SelectedItems.Count - 1

                Dim TableauReste(Nbre) As Object

                For NbreReste As Integer = 0 To Nbre

                    TableauReste(NbreReste) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(NbreReste))

                Next

                Call MarqueColleDetruit(TableauReste, Nbre)

                Call Click_sur_code_pays(Nothing, Nothing)

            Case ""

                Dim Nbre As Object = ListBox_Dispoliste.SelectedItems.Count - 1

                Dim TableauTypes(Nbre) As Object

                For NbreTypes As Integer = 0 To Nbre

                    TableauTypes(NbreTypes) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(NbreTypes))

                Next

                Call MarqueColleDetruit(TableauTypes, Nbre)

                Call Click_sur_numéro_de_catalogue(Nothing, Nothing)

        End Select

    End Sub

#End Region

#Region " FLECHES - COLLER "

    ''' <summary>
    ''' Same sequence as ColleSerieResteHorSerieDetruit_Click, but through MarqueColle, which writes
    ''' Champ(8) = 0 instead of 1 and builds its update text in a different order.
    ''' </summary>
    Private Sub ColleSerieResteHorSerie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenu_Neuf.Click

        Me.Cursor = Cursors.WaitCursor

        Lecture_base = True

        Bloqué = True

        Dim Nbre As Integer = Liste_Timbres.SelectedItems.Count - 1

        Dim TableauCatalogue(Nbre) As Object

        For NbreOeuvres As Integer = 0 To Nbre

            TableauCatalogue(NbreOeuvres) = 뀭꿛(Liste_Timbres.SelectedIndices(NbreOeuvres))

        Next

        Call MarqueColle(TableauCatalogue, Nbre)

        Niveau_de_choix = ""

        Call Se_positionner_sur_nouvelle_ligne_numéro()

        Call Reference_SelectedIndexChanged(Nothing, Nothing)

        Cliquer_RadioButton = True

        ' Walking the saved keys from last to first adds each matching item back into the
        ' multi-selection.
        For B As Integer = Nbre To 0 Step -1

            Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(TableauCatalogue(B))

        Next

        Cliquer_RadioButton = False

        Call Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

        Cadre_Type_de_document.Enabled = True

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Per-list counterpart of ColleSerieResteHorSerie_Click, dispatching on 뀭꿿 the same way as
    ''' ColleUnChoixDetruit_Click but writing through MarqueColle.
    ''' </summary>
    Private Sub ColleUnChoix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenu_Neuf2.Click

        Lecture_base = True

        Bloqué = True

        Select Case 뀭꿿

            Case ""

                Dim Nbre As Integer = Liste_Timbres2.SelectedItems.Count - 1

                Dim TableauHorSerie(Nbre) As Object

                For NbreHorSerie As Integer = 0 To Nbre

                    TableauHorSerie(NbreHorSerie) = 뀭꿤(Liste_Timbres2.SelectedIndices(NbreHorSerie))

                Next

                Call MarqueColle(TableauHorSerie, Nbre)

                Call Choix_pays_mat(Nothing, Nothing)

            Case ""

                Dim Nbre As Object = ListBox_Mancoliste.SelectedItems.Count - 1

                Dim TableauReste(Nbre) As Object

                For NbreReste As Integer = 0 To Nbre

                    TableauReste(NbreReste) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(NbreReste))

                Next

                Call MarqueColle(TableauReste, CInt(Nbre))

                Call Click_sur_code_pays(Nothing, Nothing)

            Case ""

                Dim Nbre As Object = ListBox_Dispoliste.SelectedItems.Count - 1

                Dim TableauTypes(Nbre) As Object

                For NbreTypes As Integer = 0 To Nbre

                    TableauTypes(NbreTypes) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(NbreTypes))

                Next

                Call MarqueColle(TableauTypes, CInt(Nbre))

                Call Click_sur_numéro_de_catalogue(Nothing, Nothing)

        End Select

    End Sub

#End Region

#Region " FLECHES - MISE A JOUR ETAT "

    ''' <summary>
    ''' Same flow as ColleSerieResteHorSerie_Click, except that the rows are written by
    ''' MiseAJourEtat.
    ''' </summary>
    Private Sub MajSerieResteHorSerie_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.WaitCursor

        Lecture_base = True

        Bloqué = True

        Dim Nbre As Object = Liste_Timbres.SelectedItems.Count - 1

        Dim TableauCatalogue(Nbre) As Object

        For NbreOeuvres As Integer = 0 To Nbre

            TableauCatalogue(NbreOeuvres) = 뀭꿛(Liste_Timbres.SelectedIndices(NbreOeuvres))

        Next

        Call MiseAJourEtat(TableauCatalogue, Nbre)

        Niveau_de_choix = ""

        Call Se_positionner_sur_nouvelle_ligne_numéro()

        Call Reference_SelectedIndexChanged(Nothing, Nothing)

        Cliquer_RadioButton = True

        For B As Integer = Nbre To 0 Step -1

            Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(TableauCatalogue(B))

        Next

        Cliquer_RadioButton = False

        Call Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

        Cadre_Type_de_document.Enabled = True

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Per-list counterpart of MajSerieResteHorSerie_Click, with each branch writing through
    ''' MiseAJourEtat before it calls the handler of its list.
    ''' </summary>
    Private Sub MajUnChoix_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Lecture_base = True

        Bloqué = True

        Select Case 뀭꿿

            Case ""

                Dim Nbre As Object = Liste_Timbres2.SelectedItems.Count - 1

                Dim TableauHorSerie(Nbre) As Object

                For NbreHorSerie As Integer = 0 To Nbre

                    TableauHorSerie(NbreHorSerie) = 뀭꿤(Liste_Timbres2.SelectedIndices(NbreHorSerie))

                Next

                Call MiseAJourEtat(TableauHorSerie, Nbre)

                Call Choix_pays_mat(Nothing, Nothing)

            Case ""

                Dim Nbre As Object = ListBox_Mancoliste.SelectedItems.Count - 1

                Dim TableauReste(Nbre) As Object

                For NbreReste As Integer = 0 To Nbre

                    TableauReste(NbreReste) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(NbreReste))

                Next

                Call MiseAJourEtat(TableauReste, Nbre)

                Call Click_sur_code_pays(Nothing, Nothing)

            Case ""

                Dim Nbre As Object = ListBox_Dispoliste.SelectedItems.Count - 1

                Dim TableauTypes(Nbre) As Object

                For NbreTypes As Integer = 0 To Nbre

                    TableauTypes(NbreTypes) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(NbreTypes))

                Next

                Call MiseAJourEtat(TableauTypes, Nbre)

                Call Click_sur_numéro_de_catalogue(Nothing, Nothing)

        End Select

    End Sub

#End Region

#Region " LOTS COMPLETS "

    ''' <summary>
    ''' Resets Catal_Collec and runs the lot pass. Reference_SelectedIndexChanged is called only
    ''' after ColleLotsComplets has restored Liste_Années to its original selection.
    ''' </summary>
    Private Sub ColleLots_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Lecture_base = True

        Bloqué = True

        Catal_Collec = 0

        Call ColleLotsComplets()

        Call Reference_SelectedIndexChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Same as ColleLots_Click, but the work goes through ColleLotsCompletsDetruit.
    ''' </summary>
    Private Sub ColleLotsDetruit_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Lecture_base = True

        Bloqué = True

        Catal_Collec = 0

        Call ColleLotsCompletsDetruit()

        Call Reference_SelectedIndexChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Selects every item of the list being worked on. The first test reads a property of the
    ''' sender by name through late binding; when it matches, only Liste_Timbres is filled and the
    ''' method returns. Otherwise, each of the other three lists whose BackColor equals its marker
    ''' color is fully selected and refreshed, so one click can fill more than one list.
    ''' </summary>
    Private Sub ToutSelectionner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenu_Tous.Click

        If CallByName(sender, "", CallType.Get) = "" Then

            Cliquer_RadioButton = True

            ' Each assignment adds one index to the selection, from the last item down to the
            ' first, until every item is selected.
            For X As Integer = Liste_Timbres.Items.Count - 1 To 0 Step -1

                Liste_Timbres.SelectedIndex = X

            Next

            Cliquer_RadioButton = False

            Call Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

            ' Returning here skips the BackColor tests, so the other three lists keep their
            ' selections.
            Exit Sub

        End If

        ' BackColor serves as the marker of an active list, and each list is compared with its own
        ' color: CouleurBordSelection, CouleurCaseC or CouleurAlerte.
        If Liste_Timbres2.BackColor = CouleurBordSelection Then

            Cliquer_RadioButton = True

            For Y As Integer = Liste_Timbres2.Items.Count - 1 To 0 Step -1

                Liste_Timbres2.SelectedIndex = Y

            Next

            Cliquer_RadioButton = False

            Call Choix_pays_mat(Nothing, Nothing)

        End If

        If ListBox_Mancoliste.BackColor = CouleurCaseC Then

            Cliquer_RadioButton = True

            For Z As Integer = ListBox_Mancoliste.Items.Count - 1 To 0 Step -1

                ListBox_Mancoliste.SelectedIndex = Z

            Next

            Cliquer_RadioButton = False

            Call Click_sur_code_pays(Nothing, Nothing)

        End If

        If ListBox_Dispoliste.BackColor = CouleurAlerte Then

            Cliquer_RadioButton = True

            For W As Integer = ListBox_Dispoliste.Items.Count - 1 To 0 Step -1

                ListBox_Dispoliste.SelectedIndex = W

            Next

            Cliquer_RadioButton = False

            Call Click_sur_numéro_de_catalogue(Nothing, Nothing)

        End If

    End Sub

#End Region

#End Region

#Region " COLLECTION TIMBRES "

    ''' <summary>
    ''' For each of the first Nbre + 1 keys in Tableau, reads the stamp's state string, overwrites
    ''' its sixth character and writes it back with Champ(7) and Champ(8). All reads and writes
    ''' share one transaction, so a failure on any key leaves none of the batch committed. Tableau
    ''' is passed ByRef but is only read.
    ''' </summary>
    Private Sub MarqueColle(ByRef Tableau As Object, ByVal Nbre As Object)

        ' Champ(7) and Champ(8) are set here and concatenated into every update below;
        ' MarqueColleDetruit sets Champ(8) to 1 instead.
        Champ(7) = 1

        Champ(8) = 0

        Dim X As Integer

        ' The Using block disposes BddTimbres when it ends, which is why a new connection is built
        ' after it.
        Using BddTimbres

            Try

                ConnectBddTimbres = BddTimbres.BeginTransaction

                RequeteBddTimbres.Connection = BddTimbres

                ' OleDb will not run a command on a connection with a pending local transaction
                ' unless the command carries that transaction, so both properties are set before
                ' the loop.
                RequeteBddTimbres.Transaction = ConnectBddTimbres

                ' Nbre is the last index, not the count; Nbre = -1 skips the loop and commits an
                ' empty transaction.
                For X = 0 To Nbre

                    RequeteBddTimbres.CommandText = "" & CStr(Tableau(X))

                    Dim Lecteur As OleDbDataReader = RequeteBddTimbres.ExecuteReader

                    ' The result of Read is not tested; if no row matches, GetValue throws and the
                    ' catch ends the whole batch.
                    Lecteur.Read()

                    Dim Etat As String = Lecteur.GetValue(0).ToString

                    ' A state of five characters or fewer is replaced whole instead of being
                    ' edited at position 6.
                    If Etat.Length <= 5 Then

                        Etat = ""

                    End If

                    Mid(Etat, 6, 1) = ""

                    ' The reader must be closed before ExecuteNonQuery, because the connection
                    ' cannot run a second command while a reader is open on it.
                    Lecteur.Close()

                    RequeteBddTimbres.CommandText = "" & Etat & "" & Champ(7) & "" & Champ(8) & "" & CStr(Tableau(X))

                    RequeteBddTimbres.ExecuteNonQuery()

                Next

                ' Commit is reached only when every key has been read and updated without an
                ' exception.
                ConnectBddTimbres.Commit()

                BddTimbres.Close()

            Catch ex As Exception

                ' The connection closes without a Commit, so this batch's updates are discarded;
                ' after the message, execution goes on to reopen the connection.
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            End Try

        End Using

        ' BddTimbres is rebuilt and opened here so that later calls find an open connection; an
        ' exception from Open is not caught in this method.
        BddTimbres = New OleDbConnection("")

        BddTimbres.Open()

    End Sub

    ''' <summary>
    ''' Same as MarqueColle, except that Champ(8) is 1 and the update text puts Champ(7) and
    ''' Champ(8) before Etat.
    ''' </summary>
    Private Sub MarqueColleDetruit(ByRef Tableau As Object, ByVal Nbre As Object)

        Champ(7) = 1

        Champ(8) = 1

        Dim X As Integer

        Using BddTimbres

            Try

                ConnectBddTimbres = BddTimbres.BeginTransaction

                RequeteBddTimbres.Connection = BddTimbres

                RequeteBddTimbres.Transaction = ConnectBddTimbres

                For X = 0 To Nbre

                    RequeteBddTimbres.CommandText = "" & CStr(Tableau(X))

                    Dim Lecteur As OleDbDataReader = RequeteBddTimbres.ExecuteReader

                    Lecteur.Read()

                    Dim Etat As String = Lecteur.GetValue(0).ToString

                    If Etat.Length <= 5 Then

                        Etat = ""

                    End If

                    Mid(Etat, 6, 1) = ""

                    Lecteur.Close()

                    RequeteBddTimbres.CommandText = "" & Champ(7) & "" & Champ(8) & "" & Etat & "" & CStr(Tableau(X))

                    RequeteBddTimbres.ExecuteNonQuery()

                Next

                ConnectBddTimbres.Commit()

                BddTimbres.Close()

            Catch ex As Exception

                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            End Try

        End Using

        BddTimbres = New OleDbConnection("")

        BddTimbres.Open()

    End Sub

    ''' <summary>
    ''' Processes each selected lot or country in Liste_Années on its own, updating every stamp then
    ''' shown in Liste_Timbres. Each lot gets its own transaction, so a failure in one lot keeps
    ''' the lots already committed.
    ''' </summary>
    Private Sub ColleLotsComplets()

        Label_ListeTimbresInfoOrigine.Text = ""

        Me.Cursor = Cursors.WaitCursor

        ' Both the selected items and their indexes are copied before the loop, because each pass
        ' clears and changes the selection of Liste_Années.
        Dim Nbre As Object = Liste_Années.SelectedItems.Count - 1

        Dim TableauItems(Nbre) As Object

        Dim TableauIndices(Nbre) As Object

        Liste_Années.SelectedItems.CopyTo(TableauItems, 0)

        Liste_Années.SelectedIndices.CopyTo(TableauIndices, 0)

        ' Example: with entries 2 and 5 selected, Nbre = 1 and TableauIndices = {2, 5}; pass 0
        ' selects only entry 2 and updates its stamps, then pass 1 selects only entry 5.
        For A As Integer = 0 To Nbre

            ' Cliquer_Case_à_Cocher is True only around the clearing call.
            Cliquer_Case_à_Cocher = True

            Liste_Années.ClearSelected()

            Cliquer_Case_à_Cocher = False

            ' After this single selection, Liste_Timbres is read again. Its contents at this
            ' point decide which stamps this pass updates.
            Liste_Années.SelectedIndex = TableauIndices(A)

            ' If Liste_Timbres is empty after this selection, NbreCatalogue is -1, every array is
            ' empty and the lot commits with no updates.
            Dim NbreCatalogue As Object = Liste_Timbres.Items.Count - 1

            Dim TableauCatalogue(NbreCatalogue) As Object

            Dim TableauListe(NbreCatalogue) As Object

            Dim TableauIndex(NbreCatalogue) As Integer

            Liste_Timbres.Items.CopyTo(TableauListe, 0)

            ' TableauIndex maps each position to itself, so with three stamps the keys read are
            ' items 0, 1 and 2 of ListBox_Clés_Timbres.
            For B As Integer = 0 To NbreCatalogue

                TableauIndex(B) = B

            Next

            For C As Integer = 0 To NbreCatalogue

                ' Position C in Liste_Timbres is taken to be item C of ListBox_Clés_Timbres, so
                ' the two lists must match in count and order.
                TableauCatalogue(C) = ListBox_Clés_Timbres.Items(TableauIndex(C))

            Next

            ' Each pass begins its own transaction on BddTimbres, which this Using disposes at the
            ' end of the pass.
            Using BddTimbres

                Try

                    ConnectBddTimbres = BddTimbres.BeginTransaction

                    RequeteBddTimbres.Connection = BddTimbres

                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    ' The two tests exclude each other, so at most one loop runs for a lot; if
                    ' neither holds, the transaction commits with no updates.
                    If Choix_Pays <> "" And Choix_Lot = "" Then

                        For D As Integer = 0 To UBound(TableauCatalogue)

                            RequeteBddTimbres.CommandText = "" & CStr(TableauCatalogue(D))

                            Dim Lecteur As OleDbDataReader = RequeteBddTimbres.ExecuteReader

                            Lecteur.Read()

                            Dim Etat As String = Lecteur.GetValue(0).ToString

                            Lecteur.Close()

                            If Etat.Length <= 5 Then

                                Etat = ""

                            End If

                            Mid(Etat, 6, 1) = ""

                            ' Unlike MarqueColle, this update carries only Etat and the key,
                            ' without Champ(7) or Champ(8).
                            RequeteBddTimbres.CommandText = "" & Etat & "" & CStr(TableauCatalogue(D))

                            RequeteBddTimbres.ExecuteNonQuery()

                        Next

                    End If

                    If Choix_Pays = "" And Choix_Lot <> "" Then

                        For D As Integer = 0 To UBound(TableauCatalogue)

                            RequeteBddTimbres.CommandText = "" & CStr(TableauCatalogue(D))

                            Dim Lecteur As OleDbDataReader = RequeteBddTimbres.ExecuteReader

                            Lecteur.Read()

                            Dim Etat As String = Lecteur.GetValue(0).ToString

                            Lecteur.Close()

                            If Etat.Length <= 5 Then

                                Etat = ""

                            End If

                            Mid(Etat, 6, 1) = ""

                            RequeteBddTimbres.CommandText = "" & Etat & "" & CStr(TableauCatalogue(D))

                            RequeteBddTimbres.ExecuteNonQuery()

                        Next

                    End If

                    ConnectBddTimbres.Commit()

                    BddTimbres.Close()

                Catch ex As Exception

                    ' The failure discards only the current lot; after the message, the loop goes
                    ' on with the next saved index.
                    BddTimbres.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)

                End Try

            End Using

            ' Reopening inside the loop gives the next pass an open connection on which to begin
            ' its transaction.
            BddTimbres = New OleDbConnection("")

            BddTimbres.Open()

        Next

        ' The original Liste_Années selection is restored from the saved indexes, with
        ' Cliquer_RadioButton set while it is rebuilt.
        Liste_Années.ClearSelected()

        Cliquer_RadioButton = True

        ' Walking the saved indexes from last to first adds each entry back, rebuilding the
        ' multi-selection the user had before the pass.
        For F As Integer = Nbre To 0 Step -1

            Liste_Années.SelectedIndex = TableauIndices(F)

        Next

        Cliquer_RadioButton = False

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same lot-by-lot pass as ColleLotsComplets, with one transaction per lot, the connection
    ''' reopened after each lot and the selection restored at the end. Its update statements are
    ''' built in the same way, from Etat and the key.
    ''' </summary>
    Private Sub ColleLotsCompletsDetruit()

        Label_ListeTimbresInfoOrigine.Text = ""

        Me.Cursor = Cursors.WaitCursor

        Dim Nbre As Object = Liste_Années.SelectedItems.Count - 1

        Dim TableauItems(Nbre) As Object

        Dim TableauIndices(Nbre) As Object

        Liste_Années.SelectedItems.CopyTo(TableauItems, 0)

        Liste_Années.SelectedIndices.CopyTo(TableauIndices, 0)

        For A As Integer = 0 To Nbre

            Cliquer_Case_à_Cocher = True

            Liste_Années.ClearSelected()

            Cliquer_Case_à_Cocher = False

            Liste_Années.SelectedIndex = TableauIndices(A)

            Dim NbreCatalogue As Object = Liste_Timbres.Items.Count - 1

            Dim TableauCatalogue(NbreCatalogue) As Object

            Dim TableauListe(NbreCatalogue) As Object

            Dim TableauIndex(NbreCatalogue) As Integer

            Liste_Timbres.Items.CopyTo(TableauListe, 0)

            For B As Integer = 0 To NbreCatalogue

                TableauIndex(B) = B

            Next

            For C As Integer = 0 To NbreCatalogue

                TableauCatalogue(C) = ListBox_Clés_Timbres.Items(TableauIndex(C))

            Next

            Using BddTimbres

                Try

                    ConnectBddTimbres = BddTimbres.BeginTransaction

                    RequeteBddTimbres.Connection = BddTimbres

                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    If Choix_Pays <> "" And Choix_Lot = "" Then

                        For D As Integer = 0 To UBound(TableauCatalogue)

                            RequeteBddTimbres.CommandText = "" & CStr(TableauCatalogue(D))

                            Dim Lecteur As OleDbDataReader = RequeteBddTimbres.ExecuteReader

                            Lecteur.Read()

                            Dim Etat As String = Lecteur.GetValue(0).ToString

                            Lecteur.Close()

                            If Etat.Length <= 5 Then

                                Etat = ""

                            End If

                            Mid(Etat, 6, 1) = ""

                            RequeteBddTimbres.CommandText = "" & Etat & "" & CStr(TableauCatalogue(D))

                            RequeteBddTimbres.ExecuteNonQuery()

                        Next

                    End If

                    If Choix_Pays = "" And Choix_Lot <> "" Then

                        For D As Integer = 0 To UBound(TableauCatalogue)

                            RequeteBddTimbres.CommandText = "" & CStr(TableauCatalogue(D))

                            Dim Lecteur As OleDbDataReader = RequeteBddTimbres.ExecuteReader

                            Lecteur.Read()

                            Dim Etat As String = Lecteur.GetValue(0).ToString

                            Lecteur.Close()

                            If Etat.Length <= 5 Then

                                Etat = ""

                            End If

                            ' A state of five characters or fewer is replaced whole before
                            ' position 6 is written, as in the other helpers.
                            Mid(Etat, 6, 1) = ""

                            RequeteBddTimbres.CommandText = "" & Etat & "" & CStr(TableauCatalogue(D))

                            RequeteBddTimbres.ExecuteNonQuery()

                        Next

                    End If

                    ' Each lot commits on its own, so lots processed before a later failure stay
                    ' written.
                    ConnectBddTimbres.Commit()

                    BddTimbres.Close()

                Catch ex As Exception

                    BddTimbres.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)

                End Try

            End Using

            BddTimbres = New OleDbConnection("")

            BddTimbres.Open()

        Next

        Liste_Années.ClearSelected()

        Cliquer_RadioButton = True

        For F As Integer = Nbre To 0 Step -1

            Liste_Années.SelectedIndex = TableauIndices(F)

        Next

        Cliquer_RadioButton = False

        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
