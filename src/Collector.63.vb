Imports System
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Imaging

Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

Imports System.Net


Partial Public Class Collector
	Inherits System.Windows.Forms.Form

#Region "Déclaration des variables"

Private NumGraf As Integer

' The image path (Chemin_Destination) is Collector.22's field, the selected year (zx) Collector.12's,
' the reselection flag (joy) Collector.44's and the year-list flag (꿍끀) Collector.14's.

Private nomdos As String

Private nomfich As String


Private UpdChange As Boolean

Private UpdChangeCat As Boolean

Private UtilChgt As Boolean


Private EncourEdit As String

Private ResExist As Single

Private strregphoto As String

#End Region

#Region "AjoutRef"
''' <summary>
''' For each stamp selected in Liste_Timbres, this looks up an existing reference row for the chosen
''' country, year and displayed reference. If none exists, it updates the stamp's own row. Otherwise
''' it adds NumGraf and NumCol to that row's counters. All writes share one transaction, then the
''' lists are reloaded and the previous selection is restored by key. The parameter NumGraf shadows
''' the field of the same name.
''' </summary>
Private Sub AjoutGraf(ByVal NumGraf As Integer, ByVal NumCol As Integer)
	
	Dim j As Integer
	
	Dim graf As Integer

	
	Label_ListeTimbresInfoOrigine.Text = "23353"

	Cursor = System.Windows.Forms.Cursors.WaitCursor

	' With nothing selected, Ind is -1, the arrays are empty and every loop is skipped.
	Dim Ind As Integer = Liste_Timbres.SelectedItems.Count - 1

	Dim tabselNum(Ind) As Object

	Dim tabSelListeRef(Liste_Timbres.SelectedItems.Count - 1) As Object

	Dim tabSelIndiceNum(Ind) As Integer

	Dim p As String = Choix_Pays

	Dim Iscat As String = zx

	Liste_Timbres.SelectedItems.CopyTo(tabSelListeRef, 0)

	Liste_Timbres.SelectedIndices.CopyTo(tabSelIndiceNum, 0)

	' Keys come from the hidden key list at the same index as the visible item. That key list must
	' stay aligned item for item with Liste_Timbres, or the wrong stamp is updated.
	For m As Integer = 0 To Ind

		If p <> "6932" Then

			tabselNum(m) = ListBox_Clés_Timbres.Items(tabSelIndiceNum(m))
		Else
			tabselNum(m) = ListBox_Clés_Dispoliste.Items(tabSelIndiceNum(m))
		End If
	Next


	' End Using disposes the shared BddTimbres, so a fresh connection must be created and opened
	' afterwards before any other method uses it.
	Using BddTimbres

		Try

			' Every command in the loop runs inside this transaction. Commit applies them
			' together; if any step throws, the Catch closes the connection without committing.
			ConnectBddTimbres = BddTimbres.BeginTransaction()
			RequeteBddTimbres.Connection = BddTimbres
			RequeteBddTimbres.Transaction = ConnectBddTimbres

			Dim p1 As String = "6932"

			For m As Integer = 0 To Ind
				
				If p <> "6932" Then
					' The country and the reference pass through GetStringSQL before
					' concatenation; the year value Iscat is inserted unchanged.
					RequeteBddTimbres.CommandText = _
					CStr("2264" + GetStringSQL(p) + "4204" + Iscat + "843" + GetStringSQL(CStr(tabSelListeRef(m))) + "4329")
				Else
					RequeteBddTimbres.CommandText = _
					CStr("2733" + Iscat + "843" + GetStringSQL(CStr(tabSelListeRef(m))) + "4329")
				End If
				Dim UpdR As OleDbDataReader = RequeteBddTimbres.ExecuteReader()
				Dim presref As Boolean = False
				' HasRows reports whether the query returned anything. Only then is column 0 read
				' as the reference row id graf.
				UpdR.Read()
				If UpdR.HasRows Then
					presref = True
					graf = CInt(UpdR.GetValue(0))

				End If

				UpdR.Close()

				If presref = False Then
					RequeteBddTimbres.CommandText = "1295" & CStr(tabselNum(m))
					RequeteBddTimbres.ExecuteNonQuery()
					UpdR = RequeteBddTimbres.ExecuteReader()
					UpdR.Read()
					p1 = UpdR.GetValue(0).ToString
					' Flag strings of five characters or fewer become ten zeros so that Mid, which
					' overwrites in place without changing length, has a sixth character. Example:
					' "123" with NumCol=1 becomes "0000020000".
					If p1.Length <= 5 Then
						p1 = "0000000000"
					End If
					If NumGraf = 1 Then
						Mid(p1, 6, 1) = "1"
					End If
					' This test runs after the NumGraf test, so when both are 1, position 6 ends
					' as "2".
					If NumCol = 1 Then
						Mid(p1, 6, 1) = "2"
					End If
					UpdR.Close()
					' The stamp's row receives NumGraf+NumCol, NumCol and the flag string.
					' Example: (1,0) writes 1 and 0 with position 6 set to "1".
					RequeteBddTimbres.CommandText = "1309" _
					& CStr(NumGraf + NumCol) & "1620" _
					& CStr(NumCol) & "1354" & p1 _
					& "1484" & CStr(tabselNum(m))
					
					RequeteBddTimbres.ExecuteNonQuery()
					
				ElseIf presref = True Then
					RequeteBddTimbres.CommandText = "5729" & CStr(graf)

					Dim UpdR1 As OleDbDataReader = RequeteBddTimbres.ExecuteReader()
					UpdR1.Read()
					' Stored counters are increased. Example: stored 2 and 1 with a call of (0,1)
					' gives NEG=3 and NEC=2, so position 6 becomes "2". A negative NEC leaves
					' position 6 unchanged.
					Dim NEG As Integer = CInt(UpdR1.GetValue(0) + NumGraf + NumCol)
					Dim NEC As Integer = CInt(UpdR1.GetValue(1) + NumCol)
					p1 = UpdR1.GetValue(2).ToString
					
					If p1.Length <= 5 Then
						p1 = "0000000000"
					End If
					
					If NEC = 0 Then
						Mid(p1, 6, 1) = "1"
					End If
					
					If NEC > 0 Then
						Mid(p1, 6, 1) = "2"
					End If
					UpdR1.Close()
					RequeteBddTimbres.CommandText = "5734" & CStr(NEG) & "5738" & CStr(NEC) & "5744" & p1 _
					& "5750" & CStr(graf)
					RequeteBddTimbres.ExecuteNonQuery()
				End If
			Next
			ConnectBddTimbres.Commit()
			BddTimbres.Close()
		Catch ez As Exception
			BddTimbres.Close()
			Exit Try
		End Try

	End Using

	BddTimbres = New OleDbConnection("4495")

	BddTimbres.Open()
	
	' Chargement_Choix runs only when that item is absent from Liste_Lots_Thèmes.
	If Liste_Lots_Thèmes.Items.IndexOf("4128") = -1 Then

		Chargement_Choix()

	End If

	' These handlers are called directly with Nothing to rebuild the lists from the updated data,
	' so they must accept null arguments.
	Pays_SelectedIndexChanged(Nothing, Nothing)

	Reference_SelectedIndexChanged(Nothing, Nothing)
	
	joy = True 

	' After the reload, each saved key is looked up again to find its new position, walking from
	' the last selected item back to the first while joy is held True.
	For j = Ind To 0 Step -1
		Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(tabselNum(j))
	Next j

	joy = False

	Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

	Cursor = System.Windows.Forms.Cursors.Default

End Sub

''' <summary>
''' Marks the three change flags, then runs SupChange over the selected years.
''' </summary>
Private Sub chk_Rebuild_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
	
	UtilChgt = True
	
	UpdChange = True

	UpdChangeCat = True

	SupChange()

End Sub

''' <summary>
''' Processes each selected year separately. It selects that year alone, takes every stamp then
''' shown in Liste_Timbres, and resets position 6 of the relevant flag string to "1". Afterwards it
''' restores the original year selection.
''' </summary>
Private Sub SupChange()

	Dim idx As Integer

	Label_ListeTimbresInfoOrigine.Text = "23353"

	Cursor = System.Windows.Forms.Cursors.WaitCursor

	Dim pays As String = Choix_Pays

	Dim Ind As Integer = Liste_Années.SelectedItems.Count - 1

	Dim tabselSerie(Ind) As Integer

	Liste_Années.SelectedIndices.CopyTo(tabselSerie, 0)

	' Liste_Timbres is read right after this single-year selection, so its contents are whatever
	' that selection change leaves in it.
	For i As Integer = 0 To Ind

		꿍끀 = True

		Liste_Années.ClearSelected()

		꿍끀 = False

		Liste_Années.SelectedIndex = tabselSerie(i)

		Dim Ind1 As Integer = Liste_Timbres.Items.Count - 1

		Dim tabSelrecup(Ind1) As Object

		Dim tabSelrecupNum(Ind1) As Object

		Dim tabSelrecupIndice(Ind1) As Integer

		Liste_Timbres.Items.CopyTo(tabSelrecupNum, 0)

		' This is an identity index, so keys are taken at the same positions from
		' ListBox_Clés_Timbres, which must hold at least as many items as Liste_Timbres.
		For m As Integer = 0 To Ind1
			tabSelrecupIndice(m) = m
		Next m

		For m As Integer = 0 To Ind1
			tabSelrecup(m) = ListBox_Clés_Timbres.Items(tabSelrecupIndice(m))
		Next m
		
		Using BddTimbres

			Try

				ConnectBddTimbres = BddTimbres.BeginTransaction()
				RequeteBddTimbres.Connection = BddTimbres
				RequeteBddTimbres.Transaction = ConnectBddTimbres
				
				For m As Integer = 0 To Ind1

					RequeteBddTimbres.CommandText = "2538" & CStr(tabSelrecup(m))

					Dim UpdR As OleDbDataReader = RequeteBddTimbres.ExecuteReader()

					UpdR.Read()
					
					Dim NEG As Integer = CInt(UpdR.GetValue(0))

					Dim NEC As Integer = CInt(UpdR.GetValue(1))

					UpdR.Close()

					RequeteBddTimbres.CommandText = _
					CStr("2264" + GetStringSQL(pays) + "4204" + CStr(Liste_Années.SelectedItem) + "843" + GetStringSQL(CStr(tabSelrecupNum(m))) + "4329")

					Dim UpdR3 As OleDbDataReader = RequeteBddTimbres.ExecuteReader()

					Dim presref As Boolean = False

					UpdR3.Read()

					If UpdR3.HasRows Then
						presref = True

						idx = CInt(UpdR3.GetValue(0))
					End If

					UpdR3.Close()

					If presref = False Then

						' With no reference row, the stamp's flag is reset only when its two
						' counters are equal. Example: 2 and 2 resets it; 3 and 1 leaves it
						' unchanged.
						If NEG - NEC = 0 Then
							
							'traitement cote HDD Reg Timbre
							RequeteBddTimbres.CommandText = "1486" & CStr(tabSelrecup(m))

							Dim UpdR4 As OleDbDataReader = RequeteBddTimbres.ExecuteReader()

							UpdR4.Read()

							Dim pref As String = UpdR4.GetValue(0).ToString

							UpdR4.Close()

							If pref.Length <= 5 Then
								pref = "0000000000"
							End If

							Mid(pref, 6, 1) = "1"

							RequeteBddTimbres.CommandText = "1563" _
							& pref & "1484" & CStr(tabSelrecup(m))

							RequeteBddTimbres.ExecuteNonQuery()
						End If

					ElseIf presref = True Then

						' When a reference row exists, its flag is reset unconditionally.
						RequeteBddTimbres.CommandText = "1295" & CStr(idx)

						Dim UpdR2 As OleDbDataReader = RequeteBddTimbres.ExecuteReader()

						UpdR2.Read()

						Dim pref1 As String = UpdR2.GetValue(0).ToString

						UpdR2.Close()
						
						If pref1.Length <= 5 Then
							pref1 = "0000000000"
						End If
						
						Mid(pref1, 6, 1) = "1"
						
						RequeteBddTimbres.CommandText = "3605" & pref1 & "5750" _
						& CStr(idx)

						RequeteBddTimbres.ExecuteNonQuery()

					End If

				Next m

				ConnectBddTimbres.Commit()
				BddTimbres.Close()
			Catch ex As Exception
				BddTimbres.Close()
				Exit Try
			End Try

		End Using

		' A new connection is opened for each year, because that pass's Using block disposed the
		' previous one.
		BddTimbres = New OleDbConnection("4495")

		BddTimbres.Open()

	Next i
	
	If Liste_Lots_Thèmes.Items.IndexOf("4128") = -1 Then
		Chargement_Choix()
	End If

	' The selection is cleared first so that only the saved years, reapplied in reverse order, end
	' up selected.
	Liste_Années.ClearSelected()

	joy = True
	
	For i As Integer = Ind To 0 Step -1
		Liste_Années.SelectedIndex = tabselSerie(i)
	Next i
	
	joy = False

	Reference_SelectedIndexChanged(Nothing, Nothing)

	Cursor = System.Windows.Forms.Cursors.Default
End Sub

	''' <summary>
	''' Applies the country typed in ComboBox_Pays to each selected stamp whose displayed text is
	''' not already in ListBox_Dispoliste, all within one transaction.
	''' </summary>
	Private Sub SupNewPays()

		Dim newpays As String

		Dim Ind As Integer = Liste_Timbres.SelectedItems.Count - 1

		Dim tabselNum(Ind) As Object

		Dim tabselNewRef(Liste_Timbres.SelectedItems.Count - 1) As Object

		Dim tabselIndiceNum(Ind) As Integer

		Liste_Timbres.SelectedItems.CopyTo(tabselNewRef, 0)

		Liste_Timbres.SelectedIndices.CopyTo(tabselIndiceNum, 0)

		For m As Integer = 0 To Ind
			tabselNum(m) = ListBox_Clés_Timbres.Items(tabselIndiceNum(m))
		Next m

		newpays = CStr(GetStringPays(Trim(ComboBox_Pays.Text)))

		' This exact combo text is replaced before it is concatenated into the command.
		If newpays = "Œ Monnaies ˜†" Then
			newpays = "2330"
		End If

		Using BddTimbres

			Try
				ConnectBddTimbres = BddTimbres.BeginTransaction()
				RequeteBddTimbres.Connection = BddTimbres
				RequeteBddTimbres.Transaction = ConnectBddTimbres

				For m As Integer = 0 To Ind

					' Membership is checked by displayed text; stamps already listed are skipped.
					If ListBox_Dispoliste.Items.IndexOf(tabselNewRef(m)) = -1 Then

						RequeteBddTimbres.CommandText = "1514" & newpays & _
						"1628" & CStr(tabselNum(m))
						RequeteBddTimbres.ExecuteNonQuery()


					End If

				Next m

				ConnectBddTimbres.Commit()
				BddTimbres.Close()
			Catch ex As Exception
				BddTimbres.Close()
				Exit Try
			End Try

		End Using

		BddTimbres = New OleDbConnection("4495")

		BddTimbres.Open()

	End Sub

	''' <summary>
	''' Acts only when the NumGraf field is nonzero. It selects a fixed search entry, 27 when a
	''' filter is chosen or 18 otherwise, so ListBox_Recherches must hold enough items or setting
	''' SelectedIndex throws.
	''' </summary>
	Private Sub MajTri(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_Filtrer_Recherche.SelectedIndexChanged

		If NumGraf <> 0 Then

			If ComboBox_Filtrer_Recherche.SelectedIndex <> 0 Then
				ListBox_Recherches.SelectedIndex = 27
			ElseIf ListBox_Recherches.Items.Count <> 0 Then
				ListBox_Recherches.SelectedIndex = 18
			End If

			ListeRecherche_SelectedIndexChanged(Nothing, Nothing)

			Cursor = System.Windows.Forms.Cursors.Default

		End If

	End Sub

#End Region

#Region "telechargement timbres"
	Public Sub FtpClient_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles FtpClient.DownloadProgressChanged

		Try

			' Bytes are converted to megabytes; 5,242,880 bytes shows as 5.0 and sets the bar to
			' 50, so the bar counts tenths of a megabyte. A value above the bar's Maximum throws,
			' and the empty Catch swallows it.
			Dim DownLB As Object = e.BytesReceived / (1024 * 1024)

			lblnb1ma.Text = FormatNumber(DownLB, 1, TriState.True, TriState.UseDefault, TriState.UseDefault) & "75783"
			DLEncours.Text = lblnb1ma.Text

			Dim DownTB As Object = e.TotalBytesToReceive

			ProgressBarFTP.Value = CInt(DownLB * 10)

		Catch

		End Try
	End Sub

	''' <summary>
	''' The display resets on any completion, because the event arguments are not checked for
	''' cancellation or error.
	''' </summary>
	Private Sub FtpClient_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles FtpClient.DownloadFileCompleted

		Try

			lblnb1ma.Text = "245973"

			DLEncours.Text = lblnb1ma.Text

			ProgressBarFTP.Value = 0
		Catch

		End Try
	End Sub
#End Region

#Region "progression"

	''' <summary>
	''' The bar's Maximum is i*100, and the loop runs i*100 times in steps of 20, which Increment
	''' clamps at Maximum. Example: i=2 gives Maximum 200, fills after 10 passes and waits about 2 s
	''' in total. DoEvents keeps the form responsive, so other handlers can run during the wait.
	''' </summary>
	Private Sub MajProgBar(ByVal i As Double)

		Cursor = System.Windows.Forms.Cursors.WaitCursor
		ProgressBar_Import.Minimum = 0
		ProgressBar_Import.Maximum = CInt(i * 100)
		ProgressBar_Import.Step = 1
		ProgressBar_Import.Value = 0

		Dim j

		For j = 1 To (i * 100)
			ProgressBar_Import.Increment(20)
			System.Threading.Thread.Sleep(10)
			Application.DoEvents()
			Cursor = System.Windows.Forms.Cursors.WaitCursor

		Next
		Cursor = System.Windows.Forms.Cursors.Default

	End Sub
#End Region

#Region "Coller une image ou photo"
	''' <summary>
	''' Pastes into the path derived from Chemin_Destination by text replacements. A file from the
	''' clipboard is copied there, and a clipboard bitmap is saved there as JPEG; either way the
	''' criteria flag is updated.
	''' </summary>
	Private Sub ColerImage(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture_ContextMenuStrip1.Click
		Dim chem As String = Chemin_Destination
		Dim dossierCOLLER As String = Chemin_Destination.Replace("5703", "3612").Replace("5689", "5715")
		
		If CptDos = 1 Then

			dossierCOLLER = dossierCOLLER.ToString.Replace("5687", "1292").Replace("3626", "1292").Replace("5689", "5715").Replace("5703", "3612").Replace("5672", "5367")

		End If

		If Clipboard.GetDataObject().GetDataPresent(DataFormats.FileDrop) Then

			'si c'est une photo extérieur 

			Dim strAdresseFich As String = Clipboard.GetFileDropList().Item(0).ToString().ToLower

			' The lowercased source path must contain at least one of four texts; otherwise a
			' message is shown and nothing is pasted.
			If InStr(strAdresseFich, "3626") = 0 And InStr(strAdresseFich, "1125") = 0 And InStr(strAdresseFich, "1126") = 0 _
								And InStr(strAdresseFich, "5701") = 0 Then

				MsgBox("2927", MsgBoxStyle.Exclamation, "2883")

				Exit Sub

			End If

			If File.Exists(dossierCOLLER) Then
				If MsgBox("2876", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "2883") _
				= MsgBoxResult.No Then
					Exit Sub
				End If
			End If

			' A second path derived from the target is deleted before the new picture is written.
			Dim dest As String = dossierCOLLER.ToLower.Replace("5643", "5683")

			If File.Exists(dest) Then
				File.Delete(dest)
			End If

			Try
				'on calcul le repertoire de la photo

				Dim dossign As Object = InStrRev(dossierCOLLER, "5662", , vbBinaryCompare)
				' The folder is the target path up to the last separator. If that separator is
				' absent, InStrRev returns 0, Left throws, and the empty Catch ends the attempt
				' with nothing copied.
				Dim dossierfich As Object = Microsoft.VisualBasic.Left(dossierCOLLER, dossign - 1)
				If Not System.IO.Directory.Exists(dossierfich) Then
					System.IO.Directory.CreateDirectory(dossierfich)
				End If


				File.Copy(strAdresseFich, dossierCOLLER, True)

				VerifCriteres("5357")
				strregphoto = "5357"
			Catch ex As Exception

			End Try
			'fin en enregistrant la photo

			nomfich = dossierCOLLER
			' Code after each Try still runs when the Try failed, so nomfich, the flags and the
			' restored Chemin_Destination are set even if no picture was written.
			Chemin_Destination = chem
		
			If CptDos = 1 Then
				nomdos = dossierCOLLER
			End If

			ChangeTypeZoom("5357")
			ResExist = 0

			UpdChange = True

		ElseIf Clipboard.GetDataObject().GetDataPresent(DataFormats.Bitmap) Then
			'si c'est une photo intérieur
			If File.Exists(dossierCOLLER) Then
				If MsgBox("2876", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "2883") _
				= MsgBoxResult.No Then
					Exit Sub
				End If
			End If

			Dim dest As String = dossierCOLLER.ToLower.Replace("5643", "5683")

			If File.Exists(dest) Then
				File.Delete(dest)
			End If

			Try
				PictureBox_Timbre.Image = CType(Clipboard.GetDataObject().GetData(DataFormats.Bitmap), Image)

				Dim bmpX As Bitmap = CType(PictureBox_Timbre.Image, Bitmap)

				' When ResExist is 0, the pasted bitmap's horizontal resolution is recorded;
				' otherwise the recorded value is applied to both axes.
				If ResExist = 0 Then

					ResExist = PictureBox_Timbre.Image.HorizontalResolution

				Else
					bmpX.SetResolution(ResExist, ResExist)

				End If

				PictureBox_Timbre.Image = CType(bmpX, Image)
				PictureBox_Timbre.ImageLocation = dossierCOLLER.Replace("5687", "3626")

				' The folder created here comes from chem, the path read at entry, not from the
				' save path.
				Dim dossign As Object = InStrRev(chem, "5662", , vbBinaryCompare)
				Dim dossierfich As Object = Microsoft.VisualBasic.Left(chem, dossign - 1)

				If Not System.IO.Directory.Exists(dossierfich) Then
					System.IO.Directory.CreateDirectory(dossierfich)
				End If
				bmpX.Save(dossierCOLLER.Replace("5687", "3626"), ImageFormat.Jpeg)

				Call VerifCriteres("5357")

				strregphoto = "5357"

			Catch ex As Exception

			End Try

			nomfich = dossierCOLLER
			Chemin_Destination = chem
			If CptDos = 1 Then
				nomdos = dossierCOLLER
			End If
			
			ChangeTypeZoom("5357")
			
			ResExist = 0

			UpdChange = True
		Else
			' Shown when the clipboard holds neither a file list nor a bitmap.
			MsgBox("2949", MsgBoxStyle.Exclamation, "2883")
		End If
	End Sub

	''' <summary>
	''' Acts only when EncourEdit has the expected value. It writes the first character of image at
	''' position 7 of the selected stamp's flag string. Ten-zero padding or the appended text for
	''' length 6 ensures that position exists. A stamp must be selected, because a SelectedIndex of
	''' -1 throws before the Try.
	''' </summary>
	Private Sub VerifCriteres(ByVal image As String)
		If EncourEdit = "5314" Then

			Dim tabCritere As String = ListBox_Clés_Timbres.Items(Liste_Timbres.SelectedIndex).ToString

			Using BddTimbres
				Try
					ConnectBddTimbres = BddTimbres.BeginTransaction()
					RequeteBddTimbres.Connection = BddTimbres
					RequeteBddTimbres.Transaction = ConnectBddTimbres
					RequeteBddTimbres.CommandText = _
					"1295" & tabCritere

					Dim UpdR As OleDbDataReader
					UpdR = RequeteBddTimbres.ExecuteReader()
					
					UpdR.Read()
					
					Dim tabCrit As String = UpdR.GetValue(0).ToString
					
					If tabCrit.Length <= 5 Then

						tabCrit = "0000000000"

					End If

					If tabCrit.Length = 6 Then

						tabCrit = tabCrit + "3546"

					End If

					Mid(tabCrit, 7, 1) = image

					UpdR.Close()

					RequeteBddTimbres.CommandText = "3563" & tabCrit & "5750" & tabCritere
					RequeteBddTimbres.ExecuteNonQuery()
					
					ConnectBddTimbres.Commit()
					BddTimbres.Close()
				Catch ex As Exception
					BddTimbres.Close()
					Exit Try
				End Try

			End Using

			BddTimbres = New OleDbConnection("4495")

			BddTimbres.Open()

		End If
		
	End Sub

	' Shows the pasted picture again in the given zoom mode. No file defines it and no twin was
	' found, and its callers pass it only a hidden text ("5357"), so it does nothing.
	Private Sub ChangeTypeZoom(ByVal Type As String)
	End Sub

#End Region

#Region "menu contextuel listenewref"
	Private Sub MnuNewRef_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Picture_ContextMenuStrip.Opening

		Dim ilycopy As Boolean = True

		Picture_ContextMenuStrip1.Enabled = True

		' The first menu item is disabled either by Catal_Collec = 1 or by the selected stamp
		' text. Because ilycopy is always True, the other items depend only on whether the files
		' exist.
		If Catal_Collec = 1 Then

			Picture_ContextMenuStrip1.Enabled = False

		End If

		If Liste_Timbres.SelectedItem = "6932" Then

			Picture_ContextMenuStrip1.Enabled = False

		End If
		
		Picture_ContextMenuStrip2.Enabled = ilycopy And (File.Exists(Chemin_Destination) Or File.Exists(Chemin_Destination.ToLower.Replace("3626", "1292")))
		Picture_ContextMenuStrip3.Enabled = ilycopy And File.Exists(Chemin_Destination)
		Picture_ContextMenuStrip4.Enabled = ilycopy And File.Exists(Chemin_Destination.ToLower.Replace("3626", "1292"))
		
	End Sub
#End Region

End Class
