Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports Microsoft.Office.Interop


Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ' The Access file to import (empty: ask for it), its name, the country and lot of its first row,
    ' and the UPDATE statement being built for each row.
    Dim CopyFichier As String
    ''' <summary>
    ''' Besides the file name, CheminImport can hold the a.f.꿎뀏 marker set when no file is usable,
    ''' which the test under Verif_Chemin looks for to show its warning.
    ''' </summary>
    Dim CheminImport As String
    Dim Publicite As String
    Dim Lot_Import As String
    Dim ReqSQL As String

    ''' <summary>
    ''' The sender arrives as e and the event arguments as o. The handler runs the whole import:
    ''' choose the file, confirm, count the source rows, then read each row into Champ and either
    ''' insert it into BddTimbres or update the records it matches, all in one transaction, before
    ''' rebuilding the selection lists. Every path ends at Fin_Import.
    ''' </summary>
    Private Sub Bouton_ImportAccess_Click(ByVal e As System.Object, ByVal o As System.EventArgs) Handles Bouton_ImportAccess.Click
        ' When the handler is called with no sender, sUserClick keeps a.f.뀫. Otherwise it is read
        ' by a late-bound Get of the sender property named a.f.꿐뀼. That value picks the
        ' confirmation text, the rule for Champ(10) on updates and the final tab.
        Dim sUserClick As String = a.f.뀫
        If IsNothing(e) = False Then
            sUserClick = CStr(CallByName(e, a.f.꿐뀼, CallType.Get))
        End If
        '
        'CONNEXION
        '
        Bouton_Exportmdb.Enabled = False
        ' The three buttons stay disabled for the whole import. Fin_Import re-enables them, and it
        ' is reached on every path, including after the Catch by falling through from
        ' Verif_Chemin.
        Bouton_ImportAccess.Enabled = False
        Bouton_ImportBdd.Enabled = False
        ProgressBar_Import.Maximum = 100
        ProgressBar_Import.Value = 0
        ' i counts rows written whose TInscript equals a.f.뀸꿒, and m1 counts all other written
        ' rows. The summary shows their sum and each part.
        Dim i = 0
        Dim m1 = 0
        '
        ProgressExcel.Maximum = 100
        ProgressExcel.Value = 1
        '
        If CopyFichier = a.f.뀫 Then
            OpenFileDialog1.InitialDirectory = Dossier_Appli + a.f.꿢뀾
            OpenFileDialog1.FileName = a.f.뀫
            OpenFileDialog1.Filter = a.f.꿎꿼
            OpenFileDialog1.Title = a.f.꿎뀐
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.ShowDialog()
            CopyFichier = OpenFileDialog1.FileName
        End If
        Dim NFich As String = a.f.뀫
        '
        If CopyFichier <> a.f.뀫 Then
            NFich = Mid(CopyFichier, InStrRev(CopyFichier, a.f.꿢꿠))
        End If
        '
        If CopyFichier = a.f.뀫 Or InStr(NFich, a.f.꿎뀡) Or InStr(NFich, a.f.꿎꿧) Or InStr(NFich, a.f.꿎뀏) Then
            ' The marker makes the test under Verif_Chemin match, so the user is warned and
            ' nothing is imported.
            CheminImport = a.f.꿎뀏
        Else
            ' Any exception in the import goes to the Catch, which reopens BddTimbres and jumps to
            ' Verif_Chemin.
            Try
                '
                LEcrire.Text = a.f.뀫
                Me.Cursor = Cursors.WaitCursor
                Onglets.Enabled = False
                Me.Refresh()
                GroupBox_Reporting.Refresh()
                Panel_Progress.Refresh()
                ' Only a file whose last three characters, uppercased, equal a.f.꿎뀶 is read. Any
                ' other file skips the block and reaches Fin_Import through the GoTo after End
                ' Try.
                If Strings.Right(CopyFichier, 3).ToUpper = a.f.꿎뀶 Then
                    Dim Rep As Object
                    Dim Vid As Boolean
                    Dim ListP As Boolean
                    ' When the path contains a.f.꿎꿳, neither question is asked and Vid stays
                    ' False. Vid enables the a.f.뀸꿒 lookup, the full INSERT and the extra update
                    ' fields 18, 19, 21 and 23.
                    If InStr(CopyFichier, a.f.꿎꿳) = 0 Then
                        Rep = MsgBox(a.f.꿎꿽, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, a.f.꿎꿘)
                        If Rep = MsgBoxResult.Yes Then
                            Vid = True
                        End If
                    End If
                    ' Answering No stops the import before BddImport is opened, setting LPays and
                    ' the status text and jumping to Fin_Import.
                    If InStr(CopyFichier, a.f.꿎꿳) = 0 Then
                        If sUserClick = a.f.뀫 Then '
                            Rep = MsgBox(a.f.꿎꿕, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, a.f.꿎뀋)
                        Else
                            Rep = MsgBox(a.f.꿎뀉, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, a.f.꿎뀲)
                        End If
                        If Rep = MsgBoxResult.No Then
                            LPays.Text = a.f.꿏뀜
                            MsgBox(a.f.꿎뀦, MsgBoxStyle.Exclamation, a.f.꿎꿙)
                            LEcrire.Text = a.f.꿎뀦
                            GoTo Fin_Import
                        End If
                    End If
                    '
                    Me.Cursor = Cursors.WaitCursor
                    ' CheminImport keeps the file name after the last separator. With a.f.꿢뀒
                    ' removed, it is appended to both the count query and the read query.
                    CheminImport = Mid(CopyFichier, InStrRev(CopyFichier, a.f.꿢꿠) + 1)
                    '
                    '
                    '
                    BddImport = New OleDbConnection(a.f.꿎꿰 + CopyFichier)
                    BddImport.Open()
                    '
                    Dim cmdBddTimbres As OleDbCommand = BddTimbres.CreateCommand
                    Dim CmdBufMC As OleDbCommand = BddImport.CreateCommand
                    Dim cmdImport2 As OleDbCommand = BddImport.CreateCommand
                    Dim cmdImport3 As OleDbCommand = BddImport.CreateCommand
                    '
                    cmdImport2.CommandText = a.f.뀸꿬 + CheminImport.Replace(a.f.꿢뀒, a.f.뀫)
                    CmdBufMC.CommandText = a.f.뀸뀀 + CheminImport.Replace(a.f.꿢뀒, a.f.뀫)
                    Dim ReadBufMC As OleDbDataReader = CmdBufMC.ExecuteReader
                    ' MaxEnreg is an Object from ExecuteScalar. It is converted late when assigned
                    ' to both progress maximums and is shown in the progress label.
                    Dim MaxEnreg = cmdImport2.ExecuteScalar
                    '
                    ProgressBar_Import.Minimum = 0
                    ProgressExcel.Minimum = 0
                    ProgressBar_Import.Maximum = MaxEnreg
                    ProgressExcel.Maximum = MaxEnreg
                    '
                    If ProgressBar_Import.Maximum = 0 Then
                        LEcrire.Text = a.f.뀸뀩
                        ProgressBar_Import.Maximum = 1
                        GoTo Fin_Import
                    Else
                        ProgressBar_Import.Step = 1
                        ProgressExcel.Step = 1
                    End If

                    '
                    ' Update Datas
                    '
                    Dim Test_Mf As Object = InStr(CopyFichier, a.f.꿎꿳)
                    ' SauveRS stays a.f.뀫 until the first valid row. That row alone sets
                    ' Publicite, Lot_Import and ListP.
                    Dim SauveRS As Object = a.f.뀫
                    '
                    Dim ConnexionTimbres = BddTimbres
                    ' ConnexionTimbres refers to the same object as BddTimbres, so End Using
                    ' disposes the shared connection even when an exception leaves the block. A
                    ' new connection is opened after the block and in the Catch.
                    Using (ConnexionTimbres)
                        '
                        ' Begin a transaction
                        ConnectBddTimbres = BddTimbres.BeginTransaction()
                        '
                        ' Attach the transaction to the command objects
                        RequeteBddTimbres.Connection = BddTimbres
                        cmdBddTimbres.Connection = BddTimbres
                        cmdImport3.Connection = BddTimbres

                        ' On an OleDb connection with an open transaction, each command must carry
                        ' that transaction or it fails to execute. That is why all three commands
                        ' get it.
                        RequeteBddTimbres.Transaction = ConnectBddTimbres
                        cmdBddTimbres.Transaction = ConnectBddTimbres
                        cmdImport3.Transaction = ConnectBddTimbres
                        '
                        Dim RechCommand As OleDbDataReader
                        '
                        Dim TInscript As String = a.f.뀫
                        Dim ExRS As String = a.f.뀫
                        ' TpsDeb is the start of the elapsed time shown every seventh row.
                        Dim TpsDeb As DateTime = DateTime.Now
                        Dim TpsFin As TimeSpan
                        ' Import Excell dans la base
                        '
                        Dim NumEnreg As Integer = 0
                        '
                        Publicite = a.f.뀫 : Lot_Import = a.f.뀫
                        Label_ExportMC.Visible = True
                        '
                        Do While ReadBufMC.Read
                            '
                            Application.DoEvents()
                            '
                            Me.Cursor = Cursors.WaitCursor
                            NumEnreg += 1
                            '
                            For iChamp As Integer = 0 To 24
                                '
                                Champ(iChamp) = a.f.뀟뀅
                                '
                                If IsDBNull(ReadBufMC.GetValue(iChamp)) = False Then
                                    ' Every column except 2 goes through GetStringSQL. Later code
                                    ' drops the first and last character of Champ(1), Champ(11)
                                    ' and Champ(20) with Mid from position 2, so that text is
                                    ' handled as wrapped by one character at each end.
                                    If iChamp <> 2 Then '
                                        Champ(iChamp) = GetStringSQL(ReadBufMC.GetValue(iChamp))
                                    Else
                                        ' Champ(2) is kept as read. It is concatenated directly
                                        ' into the lookup query and passed to GetDoubleSQL in the
                                        ' UPDATE.
                                        Champ(iChamp) = ReadBufMC.GetValue(iChamp)
                                    End If
                                End If

                            Next
                            '
                            ' Test si ID vide
                            '
                            If (Champ(1) = a.f.뀟뀅 Or Champ(2) = a.f.뀟뀅 Or Champ(11) = a.f.뀟뀅) = False Then
                                '
                                TInscript = Mid(Champ(1), 2, 5)
                                ExRS = a.f.뀫
                                '
                                If SauveRS = a.f.뀫 Then
                                    '
                                    SauveRS = Mid(Champ(11), 2, Champ(11).Length - 2).Replace(a.f.꿅꿪, a.f.꿐꿔)
                                    Publicite = SauveRS
                                    '
                                    'Recup le lot
                                    Lot_Import = Mid(Champ(20), 2, Champ(20).Length - 2).Replace(a.f.뀸꿇, a.f.뀫).Replace(a.f.꿅꿪, a.f.꿐꿔)
                                    '
                                    For Each Pays As Object In Liste_Pays.Items
                                        If InStr(Pays, SauveRS) > 0 Then
                                            ListP = True
                                            Exit For
                                        End If
                                    Next
                                End If
                                '
                                Dim NBEnreg As Integer = 0
                                Dim sauvID = 0
                                Dim TabID(0) As Integer
                                Dim Effacer = 0
                                TabID(0) = 0
                                '
                                If TInscript = a.f.뀸꿒 And Vid Then
                                    '
                                    TabID(0) = 0
                                    '
                                    ' Search ID by SQL Request
                                    cmdBddTimbres.CommandText = a.f.뀸꿍 + Champ(1) + a.f.뀸뀭 + Champ(2) + a.f.뀸꿏 + Champ(11) + a.f.뀸꿌 + Champ(21) + a.f.꿐꿖
                                    RechCommand = cmdBddTimbres.ExecuteReader
                                    ' Each match overwrites TabID(0) and ExRS, so only the last
                                    ' matching row counts. NBEnreg is set to 1 even with no match,
                                    ' and then TabID(0) = 0 leads to the insert.
                                    Do While RechCommand.Read
                                        TabID(0) = RechCommand.GetValue(0)
                                        ExRS = RechCommand.GetValue(2).ToString
                                    Loop
                                    RechCommand.Close()
                                    '
                                    NBEnreg = NBEnreg + 1
                                Else
                                    ' NBEnreg stays 0 here. With Test_Mf nonzero, nothing is
                                    ' written for this row, because the update loop runs zero
                                    ' times.
                                    If TInscript = a.f.뀸뀓 Then
                                        TabID(0) = 0
                                    ElseIf Champ(20) = a.f.뀟뀅 Then
                                        '
                                        ' Test si validation meme année
                                        '
                                        TabID(0) = 0
                                        cmdBddTimbres.CommandText = a.f.뀸뀁 + Champ(1) + a.f.뀸꿯 + Champ(11) + a.f.뀸꿢
                                        cmdImport3.CommandText = a.f.뀸꿐 + Champ(1) + a.f.뀸꿯 + Champ(11) + a.f.뀸뀟
                                        RechCommand = cmdBddTimbres.ExecuteReader
                                        ' Every returned row adds one TabID entry holding sauvID,
                                        ' and sauvID changes only when column 1 equals Champ(1)
                                        ' without a.f.꿐꿔. Rows [match 7, other, match 9] give
                                        ' TabID 7, 7, 9. A leading non-match gives 0, which sends
                                        ' the row to insert instead.
                                        Do While RechCommand.Read
                                            If RechCommand.GetValue(1) = Champ(1).Replace(a.f.꿐꿔, a.f.뀫) Then
                                                sauvID = RechCommand.GetValue(0)
                                            End If
                                            ExRS = RechCommand.GetValue(2).ToString
                                            ReDim Preserve TabID(NBEnreg)
                                            TabID(NBEnreg) = sauvID
                                            NBEnreg = NBEnreg + 1
                                        Loop
                                        RechCommand.Close()
                                        '
                                        Dim Rch As OleDbDataReader = cmdImport3.ExecuteReader
                                        Rch.Read()
                                        If Rch.HasRows = False Then
                                            '
                                            Effacer = 1
                                            '
                                        End If
                                        Rch.Close()
                                        '
                                    Else
                                        '
                                        TabID(0) = 0
                                        ' This collects IDs as above, with the search also
                                        ' narrowed by Champ(20). This branch never sets Effacer.
                                        cmdBddTimbres.CommandText = a.f.뀸꿐 + Champ(1) + a.f.뀸꿯 + Champ(11) + a.f.뀸꿅 + Champ(20) + a.f.꿐꿖
                                        RechCommand = cmdBddTimbres.ExecuteReader
                                        Do While RechCommand.Read
                                            If RechCommand.GetValue(1) = Champ(1).Replace(a.f.꿐꿔, a.f.뀫) Then
                                                sauvID = RechCommand.GetValue(0)
                                            End If
                                            ExRS = RechCommand.GetValue(2).ToString
                                            ReDim Preserve TabID(NBEnreg)
                                            TabID(NBEnreg) = sauvID
                                            NBEnreg = NBEnreg + 1
                                        Loop
                                        RechCommand.Close()
                                    End If
                                End If
                                '
                                ' Enrigistrement
                                '
                                If (TabID(0) = 0) And Test_Mf = 0 Then
                                    '
                                    TabID(0) = Clef_Max + 1
                                    Clef_Max += 1
                                    '
                                    If ListP = False Then
                                        Champ(24) = a.f.뀸꿎
                                    End If
                                    '
                                    If Vid Then
                                        '
                                        Dim PVHT As String = CDbl(Champ(5).Replace(a.f.꿐꿔, a.f.뀫)).ToString(a.f.뀸뀸).Replace(a.f.꿢뀺, a.f.뀟뀕)
                                        Dim PAHT As String = CDbl(Champ(6).Replace(a.f.꿐꿔, a.f.뀫)).ToString(a.f.뀸뀸).Replace(a.f.꿢뀺, a.f.뀟뀕)
                                        Dim PAHTU As String = CDbl(Champ(9).Replace(a.f.꿐꿔, a.f.뀫)).ToString(a.f.뀸뀸).Replace(a.f.꿢뀺, a.f.뀟뀕)
                                        '
                                        RequeteBddTimbres.CommandText = a.f.뀸꿶 + Champ(1) + a.f.꿢뀺 + Champ(2) + a.f.꿢뀺 + Champ(3) + a.f.꿢뀺 + Champ(4) + a.f.꿢뀺 + PVHT + a.f.꿢뀺 + PAHT + a.f.꿢뀺 + Champ(7) + a.f.꿢뀺 + Champ(8) + a.f.꿢뀺 + PAHTU + a.f.꿢뀺 + Champ(10) + a.f.꿢뀺 + Champ(11) + a.f.꿢뀺 + Champ(12) + a.f.꿢뀺 + Champ(13) + a.f.꿢뀺 + Champ(14) + a.f.꿢뀺 + Champ(15) + a.f.꿢뀺 + Champ(16) + a.f.꿢뀺 + Champ(17) + a.f.꿢뀺 + Champ(18) + a.f.꿢뀺 + Champ(19) + a.f.꿢뀺 + Champ(20) + a.f.꿢뀺 + Champ(21) + a.f.꿢뀺 + Champ(22) + a.f.꿢뀺 + Champ(23) + a.f.꿢뀺 + Champ(24) + a.f.꿐꿖
                                        RequeteBddTimbres.ExecuteNonQuery()
                                        If TInscript <> a.f.뀸꿒 Then
                                            m1 = m1 + 1
                                        Else
                                            i = i + 1
                                        End If
                                    Else
                                        ' Without Vid, a.f.뀸꿒 rows are never inserted. Other rows
                                        ' get the shorter insert of fields 1 to 17, 20, 22 and 24,
                                        ' with fields 5 and 6 through GetDoubleSQL and field 9
                                        ' through PAHTU.
                                        If TInscript <> a.f.뀸꿒 Then
                                            '
                                            Dim PVHT As String = CDbl(Champ(5).Replace(a.f.꿐꿔, a.f.뀫)).ToString(a.f.뀸뀸).Replace(a.f.꿢뀺, a.f.뀟뀕)
                                            Dim PAHT As String = CDbl(Champ(6).Replace(a.f.꿐꿔, a.f.뀫)).ToString(a.f.뀸뀸).Replace(a.f.꿢뀺, a.f.뀟뀕)
                                            Dim PAHTU As String = CDbl(Champ(9).Replace(a.f.꿐꿔, a.f.뀫)).ToString(a.f.뀸뀸).Replace(a.f.꿢뀺, a.f.뀟뀕)
                                            RequeteBddTimbres.CommandText = a.f.뀸뀃 + Champ(1) + a.f.꿢뀺 + Champ(2) + a.f.꿢뀺 + Champ(3) + a.f.꿢뀺 + Champ(4) + a.f.꿢뀺 + GetDoubleSQL(Champ(5).Replace(a.f.꿐꿔, a.f.뀫)) + a.f.꿢뀺 + GetDoubleSQL(Champ(6).Replace(a.f.꿐꿔, a.f.뀫)) + a.f.꿢뀺 + Champ(7) + a.f.꿢뀺 + Champ(8) + a.f.꿢뀺 + PAHTU + a.f.꿢뀺 + Champ(10) + a.f.꿢뀺 + Champ(11) + a.f.꿢뀺 + Champ(12) + a.f.꿢뀺 + Champ(13) + a.f.꿢뀺 + Champ(14) + a.f.꿢뀺 + Champ(15) + a.f.꿢뀺 + Champ(16) + a.f.꿢뀺 + Champ(17) + a.f.꿢뀺 + Champ(20) + a.f.꿢뀺 + Champ(22) + a.f.꿢뀺 + Champ(24) + a.f.꿐꿖
                                            RequeteBddTimbres.ExecuteNonQuery()
                                            m1 = m1 + 1
                                        End If
                                    End If
                                Else
                                    '
                                    For j As Integer = 0 To NBEnreg - 1
                                        '
                                        If TabID(j) <> 0 Then
                                            '
                                            ReqSQL = a.f.뀸꿹 + Champ(1) + a.f.뀸뀌 + GetDoubleSQL(Champ(2).Replace(a.f.꿐꿔, a.f.뀫))
                                            '
                                            If Champ(3) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸꿵 & Champ(3)
                                            If Champ(4) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸꿛 & Champ(4)
                                            '
                                            If Champ(5) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸꿤 + GetDoubleSQL(Champ(5).Replace(a.f.꿐꿔, a.f.뀫))
                                            If Champ(6) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀔 + GetDoubleSQL(Champ(6).Replace(a.f.꿐꿔, a.f.뀫))
                                            ' Fields 7 and 8 are written only for the first ID.
                                            ' Further records matched by the same row keep their
                                            ' own values.
                                            If Champ(7) <> a.f.뀸뀄 And j = 0 Then ReqSQL &= a.f.뀸꿪 + Champ(7).Replace(a.f.꿐꿔, a.f.뀫)
                                            If Champ(8) <> a.f.뀸뀄 And j = 0 Then ReqSQL &= a.f.뀸뀜 + Champ(8).Replace(a.f.꿐꿔, a.f.뀫)
                                            '
                                            If (Champ(9) <> a.f.뀸꿻) And (Champ(7) <> a.f.뀸뀄) Then
                                                ReqSQL &= a.f.뀸뀹 + GetDoubleSQL(Champ(9).Replace(a.f.꿐꿔, a.f.뀫))
                                            Else
                                                Champ(9) = a.f.뀸뀄
                                            End If
                                            '
                                            If sUserClick = a.f.뀫 Then
                                                If ExRS = a.f.뀫 And Champ(10) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀨 + Champ(10)
                                            Else
                                                If Champ(10) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀨 + Champ(10)
                                            End If
                                            '
                                            If Champ(12) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸꿝 + Champ(12)
                                            If Champ(13) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸꿮 + Champ(13)
                                            If Champ(14) <> a.f.뀸뀄 Then ReqSQL &= a.f.뀸꿜 + Champ(14).Replace(a.f.꿐꿔, a.f.뀫)
                                            If Champ(15) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸꿭 + Champ(15)
                                            If Champ(16) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀰 + Champ(16)
                                            If Champ(17) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀻 + Champ(17)
                                            '
                                            If Vid Then
                                                If Champ(10) <> a.f.뀟뀅 And TInscript = a.f.뀸꿒 Then ReqSQL &= a.f.뀸뀨 + Champ(10)
                                                If Champ(18) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀘 + Champ(18)
                                                If Champ(19) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀤 + Champ(19)
                                                If Champ(21) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀍 + Champ(21)
                                                If Champ(23) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀂 + Champ(23)
                                            End If
                                            '
                                            If Champ(22) <> a.f.뀟뀅 Then ReqSQL &= a.f.뀸뀧 + Champ(22)
                                            ' Champ(24) follows the same gate on Champ(7) as
                                            ' Champ(9).
                                            If Champ(24) <> a.f.뀟뀅 And Champ(7) <> a.f.뀸뀄 Then ReqSQL &= a.f.뀸뀴 + Champ(24)
                                            ' Str gives a leading space for a positive number, for
                                            ' example Str(42) = " 42", so the ID is separated from
                                            ' the a.f.뀟꿴 text.
                                            RequeteBddTimbres.CommandText = ReqSQL + a.f.뀟꿴 + Str(TabID(j))
                                            RequeteBddTimbres.ExecuteNonQuery()
                                            If TInscript <> a.f.뀸꿒 Then
                                                m1 = m1 + 1
                                            Else
                                                i = i + 1
                                            End If
                                        End If
                                    Next
                                    '
                                    If Effacer = 1 And Test_Mf = 0 Then '
                                        ' Test si dernier evenement annuler
                                        '
                                        If ListP = False Then
                                            Champ(24) = a.f.뀸꿎
                                        End If
                                        '
                                        TabID(0) = Clef_Max + 1
                                        Clef_Max += 1
                                        RequeteBddTimbres.CommandText = a.f.뀸꿶 + Champ(1) + a.f.꿢뀺 + Champ(2) + a.f.꿢뀺 + Champ(3) + a.f.꿢뀺 + Champ(4) + a.f.꿢뀺 + GetDoubleSQL(Champ(5).Replace(a.f.꿐꿔, a.f.뀫)) + a.f.꿢뀺 + GetDoubleSQL(Champ(6).Replace(a.f.꿐꿔, a.f.뀫)) + a.f.꿢뀺 + Champ(7) + a.f.꿢뀺 + Champ(8) + a.f.꿢뀺 + Champ(9) + a.f.꿢뀺 + Champ(10) + a.f.꿢뀺 + Champ(11) + a.f.꿢뀺 + Champ(12) + a.f.꿢뀺 + Champ(13) + a.f.꿢뀺 + Champ(14) + a.f.꿢뀺 + Champ(15) + a.f.꿢뀺 + Champ(16) + a.f.꿢뀺 + Champ(17) + a.f.꿢뀺 + Champ(18) + a.f.꿢뀺 + Champ(19) + a.f.꿢뀺 + Champ(20) + a.f.꿢뀺 + Champ(21) + a.f.꿢뀺 + Champ(22) + a.f.꿢뀺 + Champ(23) + a.f.꿢뀺 + Champ(24) + a.f.꿐꿖
                                        RequeteBddTimbres.ExecuteNonQuery()
                                        If TInscript <> a.f.뀸꿒 Then
                                            m1 = m1 + 1
                                        Else
                                            i = i + 1
                                        End If

                                    End If
                                End If
                            End If
                            '
                            ProgressBar_Import.PerformStep()
                            ProgressExcel.PerformStep()
                            Etat_Progres.Text = Str(ProgressExcel.Value)
                            LabelBox_Reporting.Text = Etat_Progres.Text
                            ' The status is updated on rows 1, 8, 15 and so on, which limits UI
                            ' work. Cancel is checked only on those rows.
                            If (NumEnreg Mod 7 = 1) Then
                                '
                                Label_ExportMC.Text = a.f.뀸뀱 & NumEnreg & a.f.꿅뀯 & MaxEnreg & a.f.꿢뀔 & Mid(Champ(11), 2, Champ(11).Length - 2) & a.f.꿢뀗 & Champ(2).Replace(a.f.뀸뀊, a.f.뀸뀣).Replace(a.f.뀸꿺, a.f.뀸뀣) & a.f.꿢뀔 & a.f.뀸꿿
                                '
                                TpsFin = DateTime.Now.Subtract(TpsDeb)
                                ' The seconds part is the whole seconds minus the whole minutes.
                                ' For 125.4 s, Int of the minutes is 2 and the seconds shown are
                                ' 125 - 120 = 5.
                                Time60.Text = a.f.뀸뀳 & Int(TpsFin.TotalMinutes) & a.f.뀸꿗 & Int(TpsFin.TotalSeconds) - 60 * Int(TpsFin.TotalMinutes) & a.f.뀸꿣
                                '
                                ' Testes
                                If CancelPressed = True Then
                                    CancelPressed = False
                                    If MsgBox(a.f.뀸뀚, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, a.f.뀸꿑) = MsgBoxResult.Yes Then
                                        Exit Do
                                    End If
                                End If
                                '
                            End If
                            '
                        Loop
                        '
                        ConnectBddTimbres.Commit()
                        '
                        BddTimbres.Close()
                        '
                    End Using
                    '
                    ReadBufMC.Close()
                    BddImport.Close()
                    '
                    BddTimbres = New OleDbConnection(a.f.꿢뀑)
                    BddTimbres.Open()
                    ' The summary gives the total, then each nonzero part. When Test_Mf is
                    ' nonzero, the whole text is replaced by the update count.
                    LEcrire.Text = a.f.뀸뀪 & Str(i + m1) & a.f.뀸뀮
                    If m1 <> 0 Then
                        LEcrire.Text = LEcrire.Text & a.f.꿢뀔 & Str(m1) & a.f.뀸뀫
                    End If
                    If i <> 0 Then
                        LEcrire.Text += a.f.꿢뀔 & Str(i) & a.f.뀸끃
                    End If
                    If m1 <> 0 And Test_Mf <> 0 Then
                        LEcrire.Text = a.f.뀸꿋 + Str(m1) + a.f.뀸뀷
                    End If
                    ' The values come from the first valid row, or stay a.f.뀫 when no row was
                    ' valid. Chargement_Choix and Tri read them.
                    Choix_Pays = Publicite
                    Choix_Lot = Lot_Import
                    '
                    Chargement_Choix()
                    Label_ExportMC.Visible = False
                    Me.Cursor = Cursors.Default
                End If
            Catch ex As Exception
                '
                MsgBox(a.f.뀸뀝, MsgBoxStyle.Exclamation, a.f.뀸뀇)
                ' The Using block above may have disposed the shared connection: a new one is
                ' opened, as after a successful import.
                BddTimbres.Close()
                BddTimbres = New OleDbConnection(a.f.꿢뀑)
                BddTimbres.Open()
                ' At this point CheminImport holds the imported file name, so the warning below
                ' appears only if that name contains one of the markers. Execution then falls
                ' through to Fin_Import.
                GoTo Verif_Chemin
            End Try
            GoTo Fin_Import

            '
        End If
        '
Verif_Chemin:
        ' From the branch that sets CheminImport to a.f.꿎뀏, this test always matches.
        If InStr(CheminImport, a.f.꿎뀏) Or InStr(CheminImport, a.f.꿎뀡) Then
            MsgBox(a.f.꿎뀦, MsgBoxStyle.Exclamation, a.f.뀸뀇)
            LEcrire.Text = a.f.꿎뀦
        End If
        Etat_Progres.Text = a.f.뀫
        LabelBox_Reporting.Text = a.f.뀫
        '
Fin_Import:
        ' Every path ends here, so the UI reset below runs after a success, a refusal, an empty
        ' source or an exception.
        ProgressBar_Import.Value = 0
        ProgressExcel.Value = 0
        '
        Bouton_Exportmdb.Enabled = True
        Bouton_ImportBdd.Enabled = True
        '
        CopyFichier = a.f.뀫
        Etat_Progres.Text = a.f.뀫
        LabelBox_Reporting.Text = a.f.뀫
        Time60.Text = a.f.뀸뀿
        '
        Onglets.Enabled = True
        Label_ExportMC.Visible = False
        Me.Cursor = Cursors.Default
        '
        Onglets.Refresh()
        Timer_025.Start()
        '
        Bouton_ImportAccess.Enabled = True
        '
        Bouton_ImportAccess.Focus()
        꿍뀕 = True
        꿍뀷 = True
        꿍꿋 = True
        '
        If sUserClick = a.f.꿯꿹 Then Onglets.SelectedIndex = 1
        '
        Tri()
        '
    End Sub

    ''' <summary>
    ''' Puts the catalogue on what was imported: the country of the first row, or its lot when the
    ''' country is not in the list.
    ''' </summary>
    Private Sub Tri()
        ' IndexOf returns -1 when the item is absent. The lot is tried only when the country is
        ' absent, and if neither is found the selections stay as they were.
        If Liste_Pays.Items.IndexOf(Choix_Pays) <> -1 Then
            Liste_Pays.SelectedItem = Choix_Pays
        ElseIf Liste_Lots_Thèmes.Items.IndexOf(Choix_Lot) <> -1 Then
            Liste_Lots_Thèmes.SelectedItem = Choix_Lot
        End If
    End Sub
End Class
