Imports System.Data.OleDb

Partial Public Class Collector
    Inherits Form

    ''' <summary>
    ''' Next Timbre_ID, taken by AjoutTimbre as the table's highest Timbre_ID plus 1, or 1 when the
    ''' table has no rows. For example, a highest ID of 41 gives 42. It is typed Object, so it
    ''' carries whatever the reader value plus 1 yields.
    ''' </summary>
    Public Clef_Max As Object
    ''' <summary>
    ''' Set to True by each of the three input checks in AjoutTimbre; nothing here sets it back to
    ''' False.
    ''' </summary>
    Private ErreurSaisie As Boolean

#Region "BddTimbres"

    ' Le bouton Ajouter de la fiche : le timbre saisi est ajouté, puis les listes des pays et des
    ' lots de la fiche et celles du catalogue sont relues, comme au démarrage.
    Private Sub Bouton_Ajouter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Bouton_Ajouter.Click
        ' AjoutTimbre resets Erreur to 0 and sets it to 1 on a rejected field or a failed insert.
        ' The lists are reloaded only when it stayed 0, so a rejected entry leaves every list as
        ' it was. On that path the refresh queries run on the connection AjoutTimbre reopens at
        ' its end.
        AjoutTimbre()
        If Erreur = 0 Then
            RafraichissementBDD_Pays()
            Chargement_Choix()
        End If
    End Sub

    ''' <summary>
    ''' Reads the next key first, then checks country, year and symbol in that order. Each failed
    ''' check writes a message to the label, puts focus on the field, sets Erreur to 1 and returns
    ''' before any write. Otherwise it fills Champ(1) to Champ(24), inserts one row inside a
    ''' transaction, and finally replaces BddTimbres with a newly opened connection.
    ''' </summary>
    Private Sub AjoutTimbre()
        ' The label is styled bold orange-red before any check, so it keeps this look on success
        ' too.
        Label_ListeTimbresInfoOrigine.ForeColor = System.Drawing.Color.OrangeRed
        Label_ListeTimbresInfoOrigine.Font = New Font(Label_ListeTimbresInfoOrigine.Font, FontStyle.Bold)

        'Initialisation (supprime l'Êventuelle erreur d'enregistrement prÊcÊdent)
        Erreur = 0

        'On recherche le numÊro de clef suivant, et l'on met ensuite Ó jour le numÊro de clef Max
        Dim BddTimbres_Cmd_ClefMax As OleDbCommand = BddTimbres.CreateCommand
        BddTimbres_Cmd_ClefMax.CommandText = "SELECT MAX(Timbre_ID) FROM BddTimbres"
        Dim BddTimbres_Reader_ClefMax As OleDbDataReader = BddTimbres_Cmd_ClefMax.ExecuteReader
        ' MAX over an empty table still returns one row whose value is DBNull, which is why the
        ' next test checks for DBNull rather than for a missing row.
        BddTimbres_Reader_ClefMax.Read()
        'Dans le cas oÚ la table est vide
        If IsDBNull(BddTimbres_Reader_ClefMax.GetValue(0)) Then
            Clef_Max = 1
        Else
            Clef_Max = BddTimbres_Reader_ClefMax.GetValue(0) + 1
        End If
        ' Closed here because the same connection runs further readers and commands below, and it
        ' holds one open reader at a time.
        BddTimbres_Reader_ClefMax.Close()

        'première vérification (champ pays absent), et l'on rÊupËre les diffÊrents Textes contenu dans la Form
        Champ(11) = GetStringPays(Trim(ComboBox_Pays.Text)) ' On vÊrifie ce qui est contenu dans la ComboBox Pays
        ' When GetStringPays returns the same text as entry 63491, the country counts as missing
        ' and the add stops.
        If Champ(11) = AjoutTimbre_Textes(63491) Then
            ErreurSaisie = True
            Label_ListeTimbresInfoOrigine.Text = AjoutTimbre_Textes(63502)
            ComboBox_Pays.Focus()
            ComboBox_Pays.Select()
            Erreur = 1
            Exit Sub
        End If

        'deuxiËme vÊrification (champ annÊe absent), et l'on rÊupËre les diffÊrents Textes contenu dans la Form
        If IsNumeric(Trim(TextBox_Année.Text)) Then
            Champ(2) = CDbl(Trim(TextBox_Année.Text))
        Else
            Champ(2) = AjoutTimbre_Textes(63512)
        End If
        ' This If/Else decides the final Champ(2). Numeric text below 1801 becomes marker 63512,
        ' so "1799" is rejected, while "1850" becomes 1850 through GetDoubleSQL and CDbl. And does
        ' not short-circuit, so GetDoubleSQL and CDbl are evaluated for any text, numeric or not.
        If IsNumeric(Trim(TextBox_Année.Text)) And CDbl(GetDoubleSQL(Trim(TextBox_Année.Text))) < 1801 Then
            Champ(2) = AjoutTimbre_Textes(63512)
        Else
            Champ(2) = CDbl(GetDoubleSQL(Trim(TextBox_Année.Text)))
        End If
        ' The year is rejected when Champ(2) equals either marker 63512 or marker 63500.
        If Champ(2) = AjoutTimbre_Textes(63512) Or Champ(2) = AjoutTimbre_Textes(63500) Then
            ErreurSaisie = True
            Label_ListeTimbresInfoOrigine.Text = AjoutTimbre_Textes(63513)
            TextBox_Année.Focus()
            TextBox_Année.Select()
            Erreur = 1
            Exit Sub
        End If

        'troisiËme vÊrification (champ Symbol absent), et l'on rÊupËre les diffÊrents Textes contenu dans la Form
        Champ(1) = Trim(TextBox_Numero_Timbre.Text.Replace(AjoutTimbre_Textes(63515), AjoutTimbre_Textes(63512)))
        ' Champ(1) is the number text with every occurrence of entry 63515 replaced by entry
        ' 63512, then trimmed; a result equal to 63512 is treated as an empty symbol.
        If Champ(1) = AjoutTimbre_Textes(63512) Then
            ErreurSaisie = True
            Label_ListeTimbresInfoOrigine.Text = AjoutTimbre_Textes(63514)
            TextBox_Numero_Timbre.Focus()
            TextBox_Numero_Timbre.Select()
            Erreur = 1
            Exit Sub
        End If

        ' Champ(3) to Champ(24) are pasted as text straight into the VALUES list of the insert,
        ' unlike Champ(1), which reaches the database through the ? parameter.
        Champ(3) = GetStringSQL(TextBox_ValeurCouleur.Text.Replace(AjoutTimbre_Textes(63517), AjoutTimbre_Textes(63512)))
        Champ(4) = GetStringSQL(TextBox_Description.Text)
        Champ(5) = GetDoubleSQL(TextBox_CoteNeuf.Text)
        Champ(6) = GetDoubleSQL(TextBox_CoteOblitere.Text)
        ' TypeCote and DegreeCote are always stored as 0 from this form.
        Champ(7) = 0      'AjoutTimbre_Principal_TypeCote_Combobox 
        Champ(8) = 0      'AjoutTimbre_Principal_DegreeCote_Combobox
        Champ(9) = GetDoubleSQL(AjoutTimbre_Textes(63500))      'AjoutTimbre_Principal_Type_Combobox
        Champ(10) = GetStringSQL(RichTextBox_Observation.Text)
        ' IsDate tests the raw text; text it does not accept is replaced by entry 63596 instead of
        ' stopping the add.
        If IsDate(TextBox_DateEmission.Text) Then
            Champ(12) = GetStringSQL(TextBox_DateEmission.Text)
        Else
            Champ(12) = AjoutTimbre_Textes(63596)  'Rentrer une date d'archive par dÊfaut si celle-ci n'est pas renseigner
        End If
        If IsDate(TextBox_DateRetrait.Text) Then
            Champ(13) = GetStringSQL(TextBox_DateRetrait.Text)
        Else
            Champ(13) = AjoutTimbre_Textes(63596)  'Rentrer une date d'archive par dÊfaut si celle-ci n'est pas renseigner
        End If
        ' Val keeps only the leading number, so "1500 ex." gives 1500 and "abc" gives 0 before
        ' GetDoubleSQL.
        Champ(14) = GetDoubleSQL(Val(TextBox_Tirage.Text))
        Champ(15) = GetStringSQL(ComboBox_Dentelure.Text)
        Champ(16) = GetStringSQL(ComboBox_Impression.Text)
        Champ(17) = GetStringSQL(ComboBox_Graveur.Text)
        Champ(18) = GetStringSQL(Descriptif_tsr_num_Tb.Text)
        Champ(19) = GetStringSQL(ComboBox_Dessinateur.Text)
        ' The administration goes through the same GetStringPays check as the country. Here the
        ' rejection marker 63491 is swapped for entry 63596 rather than ending the add.
        Champ(20) = GetStringPays(Trim(ComboBox_Lots.Text)) 'AdminIS
        If Champ(20) = AjoutTimbre_Textes(63491) Then
            Champ(20) = AjoutTimbre_Textes(63596)
        End If
        Champ(21) = AjoutTimbre_Textes(63596) 'Statut
        Champ(22) = GetStringSQL(AjoutTimbre_Principal_AutreAdmin_Text.Text)  'Administration annexe
        Champ(23) = AjoutTimbre_Textes(63596) 'Etat
        Champ(24) = GetStringSQL(AjoutTimbre_Textes(63519)) ' Chemin de l'image du timbre

        'INSERTION des valeurs du Champ(x) dans la base actuelle
        Using BddTimbres

            ' The Using block disposes BddTimbres at End Using on every path, which is why a new
            ' connection is built after it.
            Try

                'create a transaction for post the Command in the database
                ConnectBddTimbres = BddTimbres.BeginTransaction

                'creation of the command link in the programmation with the SQL element
                RequeteBddTimbres.Connection = BddTimbres

                'link of the transaction with the command to execute for the modules
                RequeteBddTimbres.Transaction = ConnectBddTimbres

                'Symbol transmis en paramètre (seul paramètre des requêtes suivantes)
                RequeteBddTimbres.Parameters.Clear()
                ' OleDb binds parameters by position to the ? marks and ignores the name. Each
                ' CommandText below contains exactly one ?, and this single Symbol value fills it.
                RequeteBddTimbres.Parameters.AddWithValue("@Symbol", Champ(1))

                'on cherche si le Symbol existe dÊjÓ pour ne pas le rÊinsÊrer tel quel
                If AjoutTimbre_Principal_Symbol_Combobox.SelectedIndex <> -1 Then
                    'test de la prÊsence du timbre
                    RequeteBddTimbres.CommandText = "SELECT Symbol FROM BddTimbres WHERE Pays = " & Champ(11) & " AND Administration = " & Champ(20) & " AND Annee = " & Champ(2) & " AND Symbol = ?"
                    ' The duplicate test runs only when an item is selected in
                    ' AjoutTimbre_Principal_Symbol_Combobox. It matches Pays, Administration,
                    ' Annee and Symbol together.
                    Dim BddTimbres_Reader_Symbol As OleDbDataReader = RequeteBddTimbres.ExecuteReader
                    BddTimbres_Reader_Symbol.Read()
                    'Dans le cas oÚ le Symbol nexiste pas alors on peut linsÊrer
                    If BddTimbres_Reader_Symbol.HasRows = False Then
                        ' The reader must be closed before ExecuteNonQuery can run on the same
                        ' connection. When a matching row exists, nothing is inserted, yet the
                        ' transaction still commits and Erreur stays 0.
                        BddTimbres_Reader_Symbol.Close()
                        ' Str puts a leading space before a positive number, so a key of 42 enters
                        ' the SQL as " 42", which the statement accepts.
                        RequeteBddTimbres.CommandText = "Insert INTO BddTimbres (Timbre_ID,Symbol,Annee,Denomination,AutreDesc,ValeurFaciale,CoteMonetaire,TypeCote,DegreeCote,Type,Entier,Pays,DateEmission,DateSurcharge,Numerisation,ObservationSurcharge,NumeroYvert,NumeroYT,NumeroMichel,Autres,Administration,Statut,AdministrationAnnexe,Etat,CheminImage) VALUES (" & Str(Clef_Max) & ",?," & Champ(2) & "," & Champ(3) & "," & Champ(4) & "," & Champ(5) & "," & Champ(6) & "," & Champ(7) & "," & Champ(8) & "," & Champ(9) & "," & Champ(10) & "," & Champ(11) & "," & Champ(12) & "," & Champ(13) & "," & Champ(14) & "," & Champ(15) & "," & Champ(16) & "," & Champ(17) & "," & Champ(18) & "," & Champ(19) & "," & Champ(20) & "," & Champ(21) & "," & Champ(22) & "," & Champ(23) & "," & Champ(24) & ")"
                        RequeteBddTimbres.ExecuteNonQuery()
                    End If
                    BddTimbres_Reader_Symbol.Close()

                Else
                    'SQL requete d'ajout
                    RequeteBddTimbres.CommandText = "Insert INTO BddTimbres (Timbre_ID,Symbol,Annee,Denomination,AutreDesc,ValeurFaciale,CoteMonetaire,TypeCote,DegreeCote,Type,Entier,Pays,DateEmission,DateSurcharge,Numerisation,ObservationSurcharge,NumeroYvert,NumeroYT,NumeroMichel,Autres,Administration,Statut,AdministrationAnnexe,Etat,CheminImage) VALUES (" & Str(Clef_Max) & ",?," & Champ(2) & "," & Champ(3) & "," & Champ(4) & "," & Champ(5) & "," & Champ(6) & "," & Champ(7) & "," & Champ(8) & "," & Champ(9) & "," & Champ(10) & "," & Champ(11) & "," & Champ(12) & "," & Champ(13) & "," & Champ(14) & "," & Champ(15) & "," & Champ(16) & "," & Champ(17) & "," & Champ(18) & "," & Champ(19) & "," & Champ(20) & "," & Champ(21) & "," & Champ(22) & "," & Champ(23) & "," & Champ(24) & ")"
                    ' With nothing selected in the combobox, the row is inserted with no duplicate
                    ' test.
                    RequeteBddTimbres.ExecuteNonQuery()
                End If

                'une fois RequeteBddTimbres Traitement
                ConnectBddTimbres.Commit()

                'close the connexion of the database
                BddTimbres.Close()

            Catch ex As Exception
                ' After Commit or Rollback the transaction's Connection becomes Nothing. An
                ' exception thrown after the commit, such as from Close, therefore triggers no
                ' rollback.
                If ConnectBddTimbres IsNot Nothing AndAlso ConnectBddTimbres.Connection IsNot Nothing Then
                    ConnectBddTimbres.Rollback()
                End If
                ' The exception text replaces the validation message, and Erreur = 1 keeps the
                ' click handler from reloading the lists.
                Label_ListeTimbresInfoOrigine.Text = ex.Message
                Erreur = 1
                BddTimbres.Close()
            End Try

        End Using

        'Ouverture de la BDD pour la nouvelle fiche (nouvelle insertion)
        BddTimbres = New OleDbConnection(BddCollector)
        ' Runs after both success and failure of the insert, so the next add and the refresh
        ' queries find an open connection. Early returns from the checks skip this and keep the
        ' existing connection.
        BddTimbres.Open()

    End Sub

    ''' <summary>
    ''' Rebuilds the country and administration lists from the distinct values stored in BddTimbres.
    ''' RechercheOnglet_Principal_Pays_Combobox, RechercheOnglet_Principal_Symbol_Combobox,
    ''' AjoutTimbre_Perfor_Pays_Text, FormMultiObjet_Echange_Pays,
    ''' FormMultiObjet_Cadeau_Pays_Combobox and ModifForm_Principal_Pays_Combobox are cleared here
    ''' and not refilled by this method.
    ''' </summary>
    Private Sub RafraichissementBDD_Pays()

        RechercheOnglet_Principal_Pays_Combobox.Items.Clear()
        RechercheOnglet_Principal_Symbol_Combobox.Items.Clear()
        AjoutTimbre_Perfor_Pays_Text.Items.Clear()

        Dim BddTimbres_Cmd_Pays As OleDbCommand = BddTimbres.CreateCommand
        BddTimbres_Cmd_Pays.CommandText = "SELECT DISTINCT Pays FROM BddTimbres"
        Dim BddAdminis_Cmd_Admin As OleDbCommand = BddTimbres.CreateCommand
        BddAdminis_Cmd_Admin.CommandText = "SELECT DISTINCT Administration FROM BddTimbres"
        Dim i, j
        ' Both commands share one connection, so Reader_Pays is closed before Reader_Adminis is
        ' opened.
        Dim Reader_Pays As OleDbDataReader = BddTimbres_Cmd_Pays.ExecuteReader
        AjoutTimbre_Principal_Symbol_Combobox.Items.Clear()
        FormMultiObjet_Echange_Pays.Items.Clear()
        FormMultiObjet_Cadeau_Pays_Combobox.Items.Clear()
        FormMultiObjet_Obl_Pays_Combobox.Items.Clear()
        ComboBox_Pays.Items.Clear()
        ComboBox_Lots.Items.Clear()
        FicheTimbre_Principal_Pays_Combobox.Items.Clear()
        ModifForm_Principal_Pays_Combobox.Items.Clear()
        ' Entry 63518 sits first in this list, so its count is one higher than that of the other
        ' two country lists.
        FicheTimbre_Principal_Pays_Combobox.Items.Add(AjoutTimbre_Textes(63518))
        While Reader_Pays.Read()
            ' NULL countries are skipped, so a table whose Pays values are all NULL leaves the
            ' lists empty.
            If Not IsDBNull(Reader_Pays.GetValue(0)) Then
                AjoutTimbre_Principal_Symbol_Combobox.Items.Add(Reader_Pays.GetString(0))
                ComboBox_Pays.Items.Add(Reader_Pays.GetString(0))
                FicheTimbre_Principal_Pays_Combobox.Items.Add(Reader_Pays.GetString(0))
            End If
        End While

        If AjoutTimbre_Principal_Symbol_Combobox.Items.Count <> 0 Then
            ' The count is joined to a text entry: five countries give "5" followed by entry
            ' 63497.
            AjoutTimbre_Principal_Symbol_Label.Text = AjoutTimbre_Principal_Symbol_Combobox.Items.Count & AjoutTimbre_Textes(63497)
        Else
            AjoutTimbre_Principal_Symbol_Label.Text = AjoutTimbre_Textes(63468)
            AjoutTimbre_Principal_Denomination_Label.Text = AjoutTimbre_Textes(63458)
            AjoutTimbre_Principal_Annee_Label.Text = AjoutTimbre_Textes(63457)
        End If
        Reader_Pays.Close()
        Dim Reader_Adminis As OleDbDataReader = BddAdminis_Cmd_Admin.ExecuteReader
        Dim AdminIS As Object = FicheTimbre_Principal_Adminis_Combobox.Items.Count
        Dim TAAF As Boolean = False
        Dim MOSO As Boolean = False
        ' Every non-null administration goes into ComboBox_Lots. Entries 64421 and 64420 are kept
        ' out of FormMultiObjet_Obl_Pays_Combobox and placed at its top afterwards.
        While Reader_Adminis.Read()
            If Not IsDBNull(Reader_Adminis.GetValue(0)) Then
                ComboBox_Lots.Items.Add(Reader_Adminis.GetString(0))
                If Reader_Adminis.GetString(0) = AjoutTimbre_Textes(64421) Then
                    TAAF = True
                ElseIf Reader_Adminis.GetString(0) = AjoutTimbre_Textes(64420) Then
                    MOSO = True
                Else
                    FormMultiObjet_Obl_Pays_Combobox.Items.Add(Reader_Adminis.GetString(0))
                End If
            End If
        End While
        'Pour Êviter de mÊlanger les administrations et les pays cela est nÊcessaire
        Reader_Adminis.Close()
        ' Both values are inserted at index 0, and 64420 goes first. When both are present, 64421
        ' ends at index 0 and 64420 at index 1, ahead of the other administrations.
        If MOSO = True Then
            FormMultiObjet_Obl_Pays_Combobox.Items.Insert(0, AjoutTimbre_Textes(64420))
        End If
        If TAAF = True Then
            FormMultiObjet_Obl_Pays_Combobox.Items.Insert(0, AjoutTimbre_Textes(64421))
        End If
        ' The label has three forms: one item gives entry 63521, several give the count followed
        ' by 63522, and none gives 63466 and also resets the denomination and year labels.
        If FormMultiObjet_Obl_Pays_Combobox.Items.Count <> 0 Then
            If FormMultiObjet_Obl_Pays_Combobox.Items.Count = 1 Then
                FormMultiObjet_Obl_Pays_Label.Text = AjoutTimbre_Textes(63521)
            End If
            If FormMultiObjet_Obl_Pays_Combobox.Items.Count > 1 Then
                FormMultiObjet_Obl_Pays_Label.Text = FormMultiObjet_Obl_Pays_Combobox.Items.Count & AjoutTimbre_Textes(63522)
            End If
        Else
            FormMultiObjet_Obl_Pays_Label.Text = AjoutTimbre_Textes(63466)
            AjoutTimbre_Principal_Denomination_Label.Text = AjoutTimbre_Textes(63458)
            AjoutTimbre_Principal_Annee_Label.Text = AjoutTimbre_Textes(63457)
        End If
        ' i counts the countries in AjoutTimbre_Principal_Symbol_Combobox and j counts the
        ' administrations; both are written to controls as text.
        i = AjoutTimbre_Principal_Symbol_Combobox.Items.Count
        FormMultiObjet_Obl_Titre_Combobox.Text = i
        j = FormMultiObjet_Obl_Pays_Combobox.Items.Count
        FormMultiObjet_Obl_Pays_Text.Text = j
        ModifForm_Principal_Symbol_Combobox.Text = AjoutTimbre_Textes(63512)
        MultiObjetit_Principal_Symbol_Combobox.Text = AjoutTimbre_Textes(63512)

        ' The validate button is disabled only when there are neither countries nor
        ' administrations.
        If i = 0 And j = 0 Then
            FormMultiObjet_Obl_Valider_Button.Enabled = False
        Else
            FormMultiObjet_Obl_Valider_Button.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds only the administration lists, ComboBox_Lots and FormMultiObjet_Obl_Pays_Combobox,
    ''' with the same labels as the second half of RafraichissementBDD_Pays. Here 64421 is inserted
    ''' first and 64420 second, so when both exist 64420 ends at index 0, the reverse of that
    ''' method's order.
    ''' </summary>
    Private Sub RafraichissementBDD_Adminis()
        Dim BddAdminis_Cmd_Admin As OleDbCommand = BddTimbres.CreateCommand
        BddAdminis_Cmd_Admin.CommandText = "SELECT DISTINCT Administration FROM BddTimbres"
        Dim j
        ' This reader stays open until the very end of the method. No other command may run on
        ' BddTimbres before that Close.
        Dim Reader_Adminis As OleDbDataReader = BddAdminis_Cmd_Admin.ExecuteReader
        FormMultiObjet_Obl_Pays_Combobox.Items.Clear()
        ComboBox_Lots.Items.Clear()
        Dim AdminIS As Object = FicheTimbre_Principal_Adminis_Combobox.Items.Count
        Dim NonDefini As Boolean = False
        Dim DomTom As Boolean = False
        While Reader_Adminis.Read()
            If Not IsDBNull(Reader_Adminis.GetValue(0)) Then
                ComboBox_Lots.Items.Add(Reader_Adminis.GetString(0))
                If Reader_Adminis.GetString(0) = AjoutTimbre_Textes(64421) Then
                    NonDefini = True
                ElseIf Reader_Adminis.GetString(0) = AjoutTimbre_Textes(64420) Then
                    DomTom = True
                Else
                    FormMultiObjet_Obl_Pays_Combobox.Items.Add(Reader_Adminis.GetString(0))
                End If

            End If
        End While
        If NonDefini = True Then
            FormMultiObjet_Obl_Pays_Combobox.Items.Insert(0, AjoutTimbre_Textes(64421))
        End If
        If DomTom = True Then
            FormMultiObjet_Obl_Pays_Combobox.Items.Insert(0, AjoutTimbre_Textes(64420))
        End If
        If FormMultiObjet_Obl_Pays_Combobox.Items.Count <> 0 Then
            If FormMultiObjet_Obl_Pays_Combobox.Items.Count = 1 Then
                FormMultiObjet_Obl_Pays_Label.Text = AjoutTimbre_Textes(63521)
            End If
            If FormMultiObjet_Obl_Pays_Combobox.Items.Count > 1 Then
                FormMultiObjet_Obl_Pays_Label.Text = FormMultiObjet_Obl_Pays_Combobox.Items.Count & AjoutTimbre_Textes(63522)
            End If
        Else
            FormMultiObjet_Obl_Pays_Label.Text = AjoutTimbre_Textes(63466)
            AjoutTimbre_Principal_Denomination_Label.Text = AjoutTimbre_Textes(63458)
            AjoutTimbre_Principal_Annee_Label.Text = AjoutTimbre_Textes(63457)
        End If
        j = FormMultiObjet_Obl_Pays_Combobox.Items.Count
        FormMultiObjet_Obl_Pays_Text.Text = j
        ModifForm_Principal_Symbol_Combobox.Text = AjoutTimbre_Textes(63512)
        MultiObjetit_Principal_Symbol_Combobox.Text = AjoutTimbre_Textes(63512)
        Reader_Adminis.Close()
    End Sub

#End Region


End Class
