' Fills the image grid of the Collector form from six line-based lists that Chargement downloads
' one after another over FTP into the application folder. Each list is read into new rows of
' DataGridView_BddImages and its local copy is then deleted. The readers for the desequilibre and
' moy lists also classify each record by matching its codes against a local reference table held
' in Cut, so that table is loaded before either of them runs. URLs_Corrigees and the per-list
' counts gathered along the way are appended to the Liste_Avancement captions at the end.
' TabPagePartager stays disabled while loading.
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.Strings
Imports Collector.PDFTextExtractor


Partial Public Class Collector
    Inherits System.Windows.Forms.Form


#Region " Initial load "

    ''' <summary>
    ''' The list being read; a field, so each reader below reuses it.
    ''' </summary>
    Private ReadFile As StreamReader
    ''' <summary>
    ''' Text looked for in column 5 of the records of the second list: found gives Lang.TB,
    ''' otherwise Lang.AR. Nothing sets it, so InStr finds the empty text in any non-empty cell.
    ''' </summary>
    Private Rech As String

    ''' <summary>
    ''' Runs every step in one synchronous pass. The Refresh calls on TextBox_InfoPartage repaint
    ''' each status text before the next download starts, so the user sees which list is in
    ''' progress.
    ''' </summary>
    Private Sub Chargement()

        ' This is re-enabled on each of the three ways out of this method: the PingFTP exit, the
        ' offline-checkbox exit and the normal end.
        TabPagePartager.Enabled = False
        ' The seven captions are rewritten from Lang on every call, so the counts appended at the
        ' end never pile onto text left by an earlier run. Liste_Avancement must already hold at
        ' least seven items.
        Liste_Avancement.Items(0) = Lang.Secteur0
        Liste_Avancement.Items(1) = Lang.Secteur1
        Liste_Avancement.Items(2) = Lang.Secteur2
        Liste_Avancement.Items(3) = Lang.Secteur3
        Liste_Avancement.Items(4) = Lang.Secteur4
        Liste_Avancement.Items(5) = Lang.Secteur5
        Liste_Avancement.Items(6) = Lang.Secteur6
        ' Initialisation des titres 
        Lab_GoogleFTP.Text = Lang.MoisEncours
        Verifications()
        ' When PingFTP is False, the form switches to offline mode and leaves before any download,
        ' so the grid gets no new rows and the captions keep their bare texts.
        If PingFTP = False Then

            Lab_GoogleFTP.Text = Lang.Hors_Ligne
            TabPagePartager.Enabled = True
            MsgBox(Lang.noftp, MsgBoxStyle.Exclamation, Lang.HSSI)
            CheckBox_Hors_Connexion.Checked = True
            Exit Sub

        End If

        If CheckBox_Hors_Connexion.Checked = True Then
            MsgBox(Lang.FS, MsgBoxStyle.Exclamation, Lang.HSSI)
            ' The tab was disabled above; it is enabled again, as on the offline exit.
            TabPagePartager.Enabled = True
            Exit Sub
        End If

        Dim trouve As Object
        Dim CountFile As Integer
        ' One PPWebFunction instance is built from Site_ftp, Dossier_ftp and the first two entries
        ' of stringUserMdp. It serves all six downloads below.
        Dim Download As Object = New PPWebFunction(Site_ftp, Dossier_ftp, stringUserMdp(0), stringUserMdp(1))
        Dim TotalClu As Object = Lang.TotalInit
        Dim TotalMoy As Object = Lang.TotalInit
        Dim TotalBT As Object = Lang.TotalInit
        Dim TotalPro As Object = Lang.TotalInit
        ' URLs_Corrigees is reset here because it is not a local and the readers below only add to
        ' it.
        URLs_Corrigees = 0
        Dim TotalGO As Object = Lang.TotalInit

        ' Download runtime files
        If System.IO.File.Exists(Dossier_Appli & Lang.finv) = True Then System.IO.File.Delete(Dossier_Appli & Lang.finv)
        ' The local file was deleted just before this call, so the File.Exists test that follows
        ' is true only when this download actually produced a file. If it did not, that list is
        ' skipped.
        Download.Download(Lang.atims, Dossier_Appli & Lang.finv, False, FtpClient)

        Dim FileGridCodeGrill As Object
        Dim Cut(,) As Object
        Dim indcode, cntgrille As Integer
        Dim filepathfilter As String

        ' Everything below runs only while the label does not hold Lang.Hors_Ligne or Lang.Arret.
        ' It was set to Lang.MoisEncours above, so only a change made during the calls in between
        ' can skip the whole block.
        If Lab_GoogleFTP.Text <> Lang.Hors_Ligne AndAlso Lab_GoogleFTP.Text <> Lang.Arret Then
            ' Each PerformStep adds 25 to the bar, and there are six of them. The bar is put back
            ' to 0 after the block.
            ProgressBar_Partage.Step = 25
            ProgressBar_Partage.PerformStep()

            '   FICHIER GRID 
            If System.IO.File.Exists(Dossier_Appli & Lang.finv) Then
                ReadFile = System.IO.File.OpenText(Dossier_Appli & Lang.finv)
                ' Every list read here has the same layout: a count line, one ignored line, then
                ' nine lines per record (eight values and one separator). For example, a count of
                ' 2 makes the loop read 2 + 2 × 9 = 20 lines in total.
                TotalPro = ReadFile.ReadLine()
                ReadFile.ReadLine()
                For CountFile = 1 To CInt(Val(TotalPro))
                    With DataGridView_BddImages
                        ' RowCount is taken before it is incremented, so it is the index of the
                        ' row being added. For example, 3 existing rows give GridLine 3 and a
                        ' RowCount of 4.
                        Dim GridLine As Object = .RowCount
                        .RowCount = .RowCount + 1
                        ' Only this list rewrites column 1, replacing Lang.Moins with Lang.Slash
                        ' and adding the Lang.Grid prefix; column 5 gets the same prefix below.
                        .Item(1, CInt(GridLine)).Value = Lang.Grid & ReadFile.ReadLine.Replace(Lang.Moins, Lang.Slash)
                        .Item(2, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(11, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(5, CInt(GridLine)).Value = Lang.Grid & ReadFile.ReadLine
                        Dim Filepath As String = ReadFile.ReadLine
                        ' One path line fills two columns with prefixes of different lengths. For
                        ' example, "ABCDEFGHIJKLMNOPQRST" puts "ABCDEFGHIJKLMNOP" in column 6 and
                        ' "ABCDEFGHIJ" in column 4. Shorter lines are kept whole.
                        .Item(6, CInt(GridLine)).Value = Strings.Left(Filepath, 16)
                        .Item(4, CInt(GridLine)).Value = Strings.Left(Filepath, 10)
                        .Item(7, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(8, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(9, CInt(GridLine)).Value = ReadFile.ReadLine
                        ' Column 0 is built from column 7, which must already be filled. Each list
                        ' uses its own Lang prefix here, and that prefix is what tells the rows of
                        ' the six lists apart.
                        .Item(0, CInt(GridLine)).Value = Lang.Grd + .Item(7, CInt(GridLine)).Value
                        ReadFile.ReadLine()
                    End With
                Next
                ReadFile.Close()
                ' The downloaded copy is removed once it has been read, so a later run always
                ' reads a fresh download.
                System.IO.File.Delete(Dossier_Appli & Lang.finv)
            End If

            '   FICHIER BT 

            TextBox_InfoPartage.Text = Lang.BTTrait
            TextBox_InfoPartage.Refresh()
            ProgressBar_Partage.PerformStep()

            If System.IO.File.Exists(Dossier_Appli & Lang.ftagbt) = True Then System.IO.File.Delete(Dossier_Appli & Lang.ftagbt)
            Download.Download(Lang.btt, Dossier_Appli & Lang.ftagbt, False, FtpClient)


            If System.IO.File.Exists(Dossier_Appli & Lang.ftagbt) Then
                ReadFile = System.IO.File.OpenText(Dossier_Appli & Lang.ftagbt)

                ' URLs_Corrigees starts as the BT record count, and both average readers below add
                ' one for each miscoded token. The sector counter therefore mixes the two.
                ' CInt throws on a non-numeric header, where the other readers use Val and get
                ' 0.
                URLs_Corrigees = CInt(ReadFile.ReadLine())
                ReadFile.ReadLine()

                ' VB evaluates the For bound once, on entry. Increments made to URLs_Corrigees
                ' later by the other readers therefore never change how many BT records are read
                ' here.
                For CountFile = 1 To URLs_Corrigees

                    With DataGridView_BddImages
                        Dim GridLine As Object = .RowCount
                        .RowCount = .RowCount + 1
                        .Item(1, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(2, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(11, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(5, CInt(GridLine)).Value = ReadFile.ReadLine
                        Dim Filepath As String = ReadFile.ReadLine
                        .Item(6, CInt(GridLine)).Value = Strings.Left(Filepath, 16)
                        .Item(4, CInt(GridLine)).Value = Strings.Left(Filepath, 10)
                        .Item(7, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(8, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(9, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(0, CInt(GridLine)).Value = Lang.Tag + .Item(1, CInt(GridLine)).Value + Lang.TCA + .Item(7, CInt(GridLine)).Value
                        ' InStr returns the 1-based position of Rech in column 5, or 0 when it is
                        ' absent. Any non-zero position counts as True.
                        If InStr(.Item(5, CInt(GridLine)).Value, Rech) Then
                            .Item(10, CInt(GridLine)).Value = Lang.TB
                        Else
                            .Item(10, CInt(GridLine)).Value = Lang.AR

                        End If
                        ReadFile.ReadLine()
                    End With
                Next CountFile
                ReadFile.Close()
                System.IO.File.Delete(Dossier_Appli & Lang.ftagbt)
            End If

            ' GO 

            TextBox_InfoPartage.Text = Lang.GOTrait
            TextBox_InfoPartage.Refresh()
            ProgressBar_Partage.PerformStep()

            If System.IO.File.Exists(Dossier_Appli & Lang.fgo) = True Then System.IO.File.Delete(Dossier_Appli & Lang.fgo)
            Download.Download(Lang.go, Dossier_Appli & Lang.fgo, False, FtpClient)

            If System.IO.File.Exists(Dossier_Appli & Lang.fgo) Then
                ReadFile = System.IO.File.OpenText(Dossier_Appli & Lang.fgo)
                TotalGO = ReadFile.ReadLine()
                ReadFile.ReadLine()

                For CountFile = 1 To CInt(Val(TotalGO))
                    With DataGridView_BddImages
                        Dim GridLine As Object = .RowCount
                        .RowCount = .RowCount + 1
                        .Item(1, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(2, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(11, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(5, CInt(GridLine)).Value = ReadFile.ReadLine
                        Dim Filepath As String = ReadFile.ReadLine
                        .Item(6, CInt(GridLine)).Value = Strings.Left(Filepath, 16)
                        .Item(4, CInt(GridLine)).Value = Strings.Left(Filepath, 10)
                        .Item(7, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(8, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(9, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(0, CInt(GridLine)).Value = Lang.Gop + .Item(7, CInt(GridLine)).Value
                        ReadFile.ReadLine()
                    End With
                Next CountFile
                ReadFile.Close()
                System.IO.File.Delete(Dossier_Appli & Lang.fgo)
            End If

            ' FICHIER DES TAG EN ERREUR

            TextBox_InfoPartage.Text = Lang.TagEnerr
            TextBox_InfoPartage.Refresh()
            ' The reference file name includes the station's list index, so reordering
            ' CheckedList_Collections changes which file is read.
            FileGridCodeGrill = Dossier_Appli & Lang.outf1 & CheckedList_Collections.SelectedIndex & Lang.outf2


            ' Cut holds the reference table: row 0 is a code and row 1 is its part number, one
            ' column per reference line. It starts with one empty column.
            ReDim Cut(1, 0)
            indcode = 0
            cntgrille = 0
            If System.IO.File.Exists(FileGridCodeGrill) Then
                ReadFile = System.IO.File.OpenText(FileGridCodeGrill)
                Dim coding As Object = ReadFile.ReadLine
                ' The loop stops only on a line equal to Lang.MoisEncours, so the reference file
                ' must contain that line after its last entry.
                Do While coding <> Lang.MoisEncours
                    ' Only the first two fields of each line are used, so each line needs at least
                    ' one Lang.fich1code separator.
                    Dim CodeGrille As Object() = Split(coding, Lang.fich1code)
                    Cut(0, cntgrille) = CodeGrille(0)
                    Cut(1, cntgrille) = CodeGrille(1)
                    cntgrille += 1
                    ' The table grows by one column after each line, leaving one unused column at
                    ' the end. For example, three entries leave cntgrille at 3 and Cut sized (1,
                    ' 3).
                    ReDim Preserve Cut(1, cntgrille)
                    coding = ReadFile.ReadLine
                Loop
                ReadFile.Close()
                ' indcode is the last filled column, so the matching loops below never reach the
                ' unused one. Without the file, indcode stays 0 and only the single unset column
                ' exists.
                indcode = cntgrille - 1
            End If


            ProgressBar_Partage.PerformStep()


            'TEMPO Desequilibre

            If System.IO.File.Exists(Dossier_Appli & Lang.desequilibretmp) = True Then System.IO.File.Delete(Dossier_Appli & Lang.desequilibretmp)
            Download.Download(Lang.desequilibredat, Dossier_Appli & Lang.desequilibretmp, False, FtpClient)


            If System.IO.File.Exists(Dossier_Appli & Lang.desequilibretmp) Then
                ReadFile = System.IO.File.OpenText(Dossier_Appli & Lang.desequilibretmp)

                TotalBT = ReadFile.ReadLine()
                ReadFile.ReadLine()

                For CountFile = 1 To CInt(Val(TotalBT))

                    With DataGridView_BddImages
                        Dim GridLine As Object = .RowCount
                        .RowCount = .RowCount + 1
                        filepathfilter = ReadFile.ReadLine
                        .Item(1, CInt(GridLine)).Value = filepathfilter
                        Dim Partcode As String = ReadFile.ReadLine
                        ' Part numbers above 99 lose 100, and the result is stored back as text.
                        ' For example, "107" becomes "7", while "07" stays "07". CInt throws if
                        ' the line is not a number.
                        If CInt(Partcode) > 99 Then
                            Partcode = CInt(Partcode) - 100
                        End If
                        .Item(2, CInt(GridLine)).Value = Partcode
                        .Item(11, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(5, CInt(GridLine)).Value = ReadFile.ReadLine
                        Dim Filepath As String = ReadFile.ReadLine
                        .Item(6, CInt(GridLine)).Value = Strings.Left(Filepath, 16)
                        .Item(4, CInt(GridLine)).Value = Strings.Left(Filepath, 10)
                        .Item(7, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(8, CInt(GridLine)).Value = ReadFile.ReadLine
                        filepathfilter = ReadFile.ReadLine
                        .Item(9, CInt(GridLine)).Value = filepathfilter
                        trouve = False
                        ' Column 9 holds the record's codes, separated by Lang.Sp5. Only these
                        ' codes are uppercased; the reference codes in Cut are compared as they
                        ' were read.
                        Dim TabCode As Object() = Split(filepathfilter.ToUpper(), Lang.Sp5, , CompareMethod.Binary)
                        Dim IndCodage As Integer
                        For IndCodage = 0 To TabCode.Length - 1
                            For cntgrille = 0 To indcode
                                ' On the first match for a token, setting cntgrille to indcode
                                ' ends the inner loop, so each token adds at most one to
                                ' URLs_Corrigees. A record with several matching tokens can still
                                ' add more than one.
                                If TabCode(IndCodage) = Cut(0, cntgrille) Then

                                    ' A matching code whose reference part equals this record's
                                    ' part gives Lang.TB; any other part gives Lang.AR. A later
                                    ' matching code overwrites the verdict of an earlier one, so
                                    ' the last match decides column 10 here.
                                    If Partcode = Cut(1, cntgrille) Then
                                        ' Codage associé Piece prob db
                                        filepathfilter = Lang.TB


                                    Else
                                        ' Codage associé n'est pas Piece prob db
                                        filepathfilter = Lang.AR
                                        URLs_Corrigees += 1
                                    End If
                                    cntgrille = indcode
                                    trouve = True
                                End If
                            Next

                        Next IndCodage

                        ' When no code of the record appears in the reference table, the record
                        ' gets Lang.Tcode instead of a verdict.
                        If trouve = False Then
                            filepathfilter = Lang.Tcode
                        End If
                        .Item(0, CInt(GridLine)).Value = Lang.Vir + .Item(7, CInt(GridLine)).Value
                        ' Column 10 gets the verdict left in filepathfilter: the last match's
                        ' Lang.TB or Lang.AR, or Lang.Tcode.
                        .Item(10, CInt(GridLine)).Value = filepathfilter
                        ReadFile.ReadLine()
                    End With
                Next CountFile

                ReadFile.Close()
                System.IO.File.Delete(Dossier_Appli & Lang.desequilibretmp)
            End If


            ' Cluster tag
            TextBox_InfoPartage.Text = Lang.Cluster
            TextBox_InfoPartage.Refresh()
            ' The cluster list is read exactly like the BT list, including the Lang.Tag + column 1
            ' + Lang.TCA + column 7 label, but without the Rech test on column 10.
            ProgressBar_Partage.PerformStep()

            If System.IO.File.Exists(Dossier_Appli & Lang.fcluster) = True Then System.IO.File.Delete(Dossier_Appli & Lang.fcluster)
            Download.Download(Lang.clu, Dossier_Appli & Lang.fcluster, False, FtpClient)

            If System.IO.File.Exists(Dossier_Appli & Lang.fcluster) Then
                ReadFile = System.IO.File.OpenText(Dossier_Appli & Lang.fcluster)
                TotalClu = ReadFile.ReadLine()
                ReadFile.ReadLine()
                For CountFile = 1 To CInt(Val(TotalClu))
                    With DataGridView_BddImages

                        Dim GridLine As Object = .RowCount
                        .RowCount = .RowCount + 1
                        .Item(1, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(2, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(11, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(5, CInt(GridLine)).Value = ReadFile.ReadLine
                        Dim Filepath As String = ReadFile.ReadLine
                        .Item(6, CInt(GridLine)).Value = Strings.Left(Filepath, 16)
                        .Item(4, CInt(GridLine)).Value = Strings.Left(Filepath, 10)
                        .Item(7, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(8, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(9, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(0, CInt(GridLine)).Value = Lang.Tag + .Item(1, CInt(GridLine)).Value + Lang.TCA + .Item(7, CInt(GridLine)).Value
                        ReadFile.ReadLine()
                    End With
                Next
                ReadFile.Close()
                System.IO.File.Delete(Dossier_Appli & Lang.fcluster)

            End If


            ' Tag en erreur 
            TextBox_InfoPartage.Text = Lang.Termoyense
            TextBox_InfoPartage.Refresh()
            ProgressBar_Partage.PerformStep()

            If System.IO.File.Exists(Dossier_Appli & Lang.fmoy) = True Then System.IO.File.Delete(Dossier_Appli & Lang.fmoy)
            Download.Download(Lang.moy, Dossier_Appli & Lang.fmoy, False, FtpClient)

            If System.IO.File.Exists(Dossier_Appli & Lang.fmoy) Then
                ReadFile = System.IO.File.OpenText(Dossier_Appli & Lang.fmoy)
                TotalMoy = ReadFile.ReadLine()
                ReadFile.ReadLine()

                ' The moy records are classified like the desequilibre ones above, but column 10
                ' is decided differently: any failing code wins over the last verdict.
                For CountFile = 1 To CInt(Val(TotalMoy))
                    With DataGridView_BddImages
                        Dim GridLine As Object = .RowCount
                        .RowCount = .RowCount + 1
                        filepathfilter = ReadFile.ReadLine
                        .Item(1, CInt(GridLine)).Value = filepathfilter
                        Dim Partcode As String = ReadFile.ReadLine
                        If CInt(Partcode) > 99 Then
                            Partcode = CInt(Partcode) - 100
                        End If
                        .Item(2, CInt(GridLine)).Value = Partcode
                        .Item(11, CInt(GridLine)).Value = ReadFile.ReadLine
                        .Item(5, CInt(GridLine)).Value = ReadFile.ReadLine
                        Dim Filepath As String = ReadFile.ReadLine()
                        .Item(6, CInt(GridLine)).Value = Strings.Left(Filepath, 16)
                        .Item(4, CInt(GridLine)).Value = Strings.Left(Filepath, 10)

                        .Item(7, CInt(GridLine)).Value = ReadFile.ReadLine()
                        .Item(8, CInt(GridLine)).Value = ReadFile.ReadLine
                        filepathfilter = ReadFile.ReadLine
                        .Item(9, CInt(GridLine)).Value = filepathfilter
                        trouve = False
                        Dim TabCode As Object() = Split(filepathfilter.ToUpper(), Lang.Sp5, , CompareMethod.Binary)
                        Dim IndCodage As Integer
                        For IndCodage = 0 To TabCode.Length - 1
                            For cntgrille = 0 To indcode
                                If TabCode(IndCodage) = Cut(0, cntgrille) Then

                                    If Partcode = Cut(1, cntgrille) Then
                                        ' Codage associé Piece prob db
                                        filepathfilter = Lang.TB
                                        ' Each matched code is replaced by its verdict, so the
                                        ' pass over TabCode below can see which codes failed.
                                        TabCode(IndCodage) = Lang.TB

                                    Else
                                        ' Codage associé n'est pas Piece prob db
                                        filepathfilter = Lang.AR
                                        URLs_Corrigees += 1
                                        TabCode(IndCodage) = Lang.AR
                                    End If
                                    cntgrille = indcode
                                    trouve = True
                                End If
                            Next
                        Next IndCodage
                        If trouve = False Then
                            filepathfilter = Lang.Tcode
                        End If
                        .Item(0, CInt(GridLine)).Value = Lang.Moiy + .Item(7, CInt(GridLine)).Value
                        ' With several codes, a single Lang.AR wins. For example, if code A's part
                        ' differs (Lang.AR) and code B's part matches (Lang.TB), filepathfilter
                        ' ends as Lang.TB but column 10 gets Lang.AR. The desequilibre reader
                        ' would store Lang.TB for the same record.
                        If TabCode.Length > 1 Then
                            For IndCodage = 0 To TabCode.Length - 1
                                If TabCode(IndCodage) = Lang.AR Then
                                    .Item(10, CInt(GridLine)).Value = Lang.AR
                                    ' Setting the index to the last position ends the loop once
                                    ' Lang.AR has been written, so the next token cannot overwrite
                                    ' it.
                                    IndCodage = TabCode.Length - 1
                                Else
                                    .Item(10, CInt(GridLine)).Value = filepathfilter
                                End If
                            Next IndCodage
                        Else
                            .Item(10, CInt(GridLine)).Value = filepathfilter
                        End If
                        ReadFile.ReadLine()
                    End With
                Next

                ReadFile.Close()
                System.IO.File.Delete(Dossier_Appli & Lang.fmoy)
            End If

            TextBox_InfoPartage.Text = Lang.Termine
            TextBox_InfoPartage.Refresh()

        End If


        ' The remaining steps run even when the list block was skipped. In that case the counts
        ' below keep their Lang.TotalInit values and URLs_Corrigees stays 0.
        DataGridView_BddImages.ClearSelection()
        ProgressBar_Partage.Value = 0
        ' Each caption gets its count between Lang.TagVir2 and Lang.TagVir. A count is the header
        ' line exactly as read, not the number of rows added.
        Liste_Avancement.Items(4) = Liste_Avancement.Items(4) & Lang.TagVir2 & TotalPro & Lang.TagVir

        ' This counter shows URLs_Corrigees, i.e. the BT count plus the miscoded tokens counted
        ' above.
        Liste_Avancement.Items(5) = Liste_Avancement.Items(5) & Lang.TagVir2 & URLs_Corrigees & Lang.TagVir

        Liste_Avancement.Items(6) = Liste_Avancement.Items(6) & Lang.TagVir2 & TotalGO & Lang.TagVir

        Liste_Avancement.Items(1) = Liste_Avancement.Items(1) & Lang.TagVir2 & TotalBT & Lang.TagVir

        ' Items holds Objects, so + here joins the texts just as & does in the lines around it.
        Liste_Avancement.Items(3) = Liste_Avancement.Items(3) + Lang.TagVir2 + TotalClu + Lang.TagVir
        Liste_Avancement.Items(2) = Liste_Avancement.Items(2) & Lang.TagVir2 & TotalMoy & Lang.TagVir
        ' Val turns a missing or non-numeric count into 0. For example, with Pro 2, GO 3, Clu
        ' 0, Moy 4 and BT 1, the total is 1 + 10 = 11. URLs_Corrigees is not included.
        Liste_Avancement.Items(0) = Liste_Avancement.Items(0) & Lang.TagVir2 & Trim(Val(1) + Val(TotalPro) + Val(TotalGO) + Val(TotalClu) + Val(TotalMoy) + Val(TotalBT)) & Lang.TagVir

        ' For example, URLs_Corrigees = 5 shows 4 miscoded sectors, 2 shows the singular text. A
        ' value of 0 or 1 shows the neutral grey text.
        If URLs_Corrigees > 1 Then
            뀩뀘.ForeColor = Color.OrangeRed
            If URLs_Corrigees = 2 Then 뀩뀘.Text = Lang.OCSUsecteur
            If URLs_Corrigees > 2 Then 뀩뀘.Text = URLs_Corrigees - 1 & Lang.OCSsecteur
        Else
            뀩뀘.ForeColor = Color.FromArgb(80, 80, 80)
            뀩뀘.Text = Lang.NTBsecteur
        End If

        ' The tab is usable again only after the grid and every caption have been filled.
        TabPagePartager.Enabled = True
    End Sub

#End Region

End Class
