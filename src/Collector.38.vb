' Builds one text fragment for a single collection item by joining string pieces from a.f with
' values scaled by dCoeff. A year above 1800 takes the positioned-item path: optional frame,
' background, image, status marker, number and colour caption. Otherwise, when bTextes is set, a
' free text block is built whose size, colour and style flags are parsed out of sCouleur.
' MesurerTexte gives the caption width used for centring. Within one call, the text path writes
' the 꿍뀺 field and then reads it back.
Imports System.IO
Imports System.Threading.Thread
Imports System.Drawing.Imaging
Imports System.Drawing.Design
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.Win32

Partial Public Class Collector
    Inherits Form

    ''' <summary>
    ''' Only the text path of GenerateHtmlTimbre writes this field, and the same call reads it when
    ''' the style piece is built.
    ''' </summary>
    Private 꿍뀺 As String 'Couleur du blocs des couleurs

    ''' <summary>
    ''' CInt(sAnnee) and CDbl(nNbOblitere) throw on non-numeric text. A year of 1800 or less with
    ''' bTextes off returns only the opening piece from the first line.
    ''' </summary>
    Public Function GenerateHtmlTimbre(ByVal nNbTbrTotal As Integer, ByVal nNbOblitere As String, ByVal sDescription As String, ByVal sCouleur As String, ByVal dCoeff As Double, ByVal sNumero As String, ByVal sAnnee As String, ByVal sPays As String, ByVal sX As Integer, ByVal sY As Integer, ByVal sWidth As Double, ByVal sHeight As Double, ByVal bNumerotation As Boolean, ByVal bEncadrement As Boolean, ByVal bFondNoir As Boolean, ByVal bPhotos As Boolean, ByVal bClasses As Boolean, ByVal bTextes As Boolean, ByVal sObservation As String, ByVal bZoom As Boolean, ByVal bValeurCouleur As Boolean) As Object
        ' sHtml is typed Object, so each + is late-bound string concatenation.
        Dim sHtml, sImage As Object
        Dim oImgManquant As Object = a.f.꿹뀩()
        Dim oImgNeuf As Object = a.f.꿹꿇()
        Dim oImgMixte As Object = a.f.꿹꿒()
        Dim oImgOblitere As Object = a.f.꿹꿍()
        sHtml = a.f.뀫()
        ' The item path starts only when the year is above 1800. For example, "1850" takes it and
        ' "1800" does not.
        If CInt(sAnnee) > 1800 Then
            sHtml = sHtml + (a.f.꿹뀭() & sNumero & a.f.꿶뀳())
            If bZoom Then
                sHtml = sHtml + a.f.꿹꿏()
            End If
            sHtml = sHtml + (a.f.꿹꿌() & CStr(CInt(sX * dCoeff)) & a.f.뀃꿜() & CStr(CInt(sY * dCoeff)) & a.f.뀃꿾() & sNumero & a.f.뀃뀬())
            If bEncadrement Then
                ' The outer frame is 10 by 8 units larger than the scaled item. With sWidth 20,
                ' sHeight 15 and dCoeff 2, it is 50 by 38, and the inner frame is 48 by 36.
                sHtml = sHtml + (a.f.꿹뀓() & CStr(CInt(sWidth * dCoeff) + 10) & a.f.꿹뀁() & CStr(CInt(sHeight * dCoeff) + 8) & a.f.꿹꿯())
                sHtml = sHtml + a.f.꿹꿢()
                sHtml = sHtml + (a.f.꿹꿐() & CStr(CInt(sWidth * dCoeff) + 8) & a.f.꿹뀁() & CStr(CInt(sHeight * dCoeff) + 6) & a.f.꿹꿯())
                sHtml = sHtml + a.f.꿹뀟()
            End If
            If bFondNoir Then
                sHtml = sHtml + (a.f.꿹뀓() & CStr(CInt(sWidth * dCoeff) + 2) & a.f.꿹뀁() & CStr(CInt(sHeight * dCoeff) + 2) & a.f.꿹꿯())
                sHtml = sHtml + a.f.꿹꿅()
            End If
            Dim sTaillePastille As String
            If bPhotos Then
                sImage = sNumero
                sImage = (a.f.꿹꿎() & sPays & a.f.꿹뀸()) + sImage + a.f.꿐꿓()
                ' If no image file exists under Dossier_Appli for the built name, a fixed fallback
                ' name is used.
                If Not File.Exists(CStr((Dossier_Appli & a.f.꿢끃()) + sImage)) Then
                    sImage = a.f.꿹꿶()
                End If
                Dim sStyle As String
                If nNbTbrTotal = 0 And bClasses Then
                    sStyle = a.f.꿹뀃()
                Else
                    sStyle = a.f.꿹꿹()
                End If
                ' The dimensions passed in the non-zoom attribute are multiplied by 8, or by 3
                ' once sWidth exceeds 70.
                Dim nCoeffZoom As Object = 8
                If sWidth > 70 Then
                    nCoeffZoom = 3
                End If
                sHtml = sHtml + (a.f.뀃꿨() + sImage + Chr(34))
                If Not bZoom Then
                    ' Each field goes through the same Replace pair. Description and colour also
                    ' have one more piece swapped for Chr(148).
                    sHtml = sHtml + (a.f.꿹뀌() + CallByName(sImage, a.f.뀟끁(), CallType.Get, a.f.꿐꿔(), a.f.꿹꿵()) + a.f.뀸꿉() + sPays.Replace(a.f.꿐꿔(), a.f.꿹꿵()) + a.f.꿢뀗() + sAnnee.Replace(a.f.꿐꿔(), a.f.꿹꿵()) + a.f.꿹꿛() + sNumero.Replace(a.f.꿐꿔(), a.f.꿹꿵()) + a.f.꿅뀬() + sDescription.Replace(a.f.꿐꿔(), a.f.꿹꿵()).Replace(a.f.꿶뀳(), Chr(148)) + a.f.꿅뀬() + sCouleur.Replace(a.f.꿐꿔(), a.f.꿹꿵()).Replace(a.f.꿶뀳(), Chr(148)) + a.f.뀸꿉() + CStr(sWidth * nCoeffZoom) + a.f.뀸꿉() + CStr(sHeight * nCoeffZoom) + a.f.꿎꿯() + Chr(34) + a.f.꿹꿤() + Chr(34) + a.f.꿹뀔() + Chr(34))
                End If
                sHtml = sHtml + (a.f.뀃꿼() & CStr(CInt(sWidth * dCoeff)) & a.f.뀃뀮() & CStr(CInt(sHeight * dCoeff)) & a.f.꿹뀄() & sStyle & a.f.꿹꿪())
            End If
            ' The marker size grows with the scale. dCoeff 2 gives CInt(10)+3 = 13.
            sTaillePastille = CStr(CInt(5 * dCoeff) + 3)
            ' These branches choose one marker. A total of 0 means missing. When the total exceeds
            ' the used count, a used count of 0 means all new and a positive one means mixed. A
            ' positive total equal to the used count means all used. A used count above the total
            ' adds no marker.
            If nNbTbrTotal = 0 And bClasses Then
                sHtml = sHtml + (a.f.뀃꿨() + oImgManquant + Chr(34) + a.f.꿹뀜() + sTaillePastille + a.f.꿹꿻() + Chr(34))
                sHtml = sHtml + a.f.꿹뀹()
            ElseIf nNbTbrTotal - CDbl(nNbOblitere) > 0 And CDbl(nNbOblitere) = 0 And bClasses Then
                sHtml = sHtml + (a.f.뀃꿨() + oImgNeuf + Chr(34) + a.f.꿹뀜() + sTaillePastille + a.f.꿹꿻() + Chr(34))
                sHtml = sHtml + a.f.꿹뀨()
            ElseIf nNbTbrTotal - CDbl(nNbOblitere) > 0 And CDbl(nNbOblitere) > 0 And bClasses Then
                sHtml = sHtml + (a.f.뀃꿨() + oImgMixte + Chr(34) + a.f.꿹뀜() + sTaillePastille + a.f.꿹꿻() + Chr(34))
                sHtml = sHtml + a.f.꿹꿝()
            ElseIf nNbTbrTotal > 0 And nNbTbrTotal - CDbl(nNbOblitere) = 0 And bClasses Then
                sHtml = sHtml + (a.f.뀃꿨() + oImgOblitere + Chr(34) + a.f.꿹뀜() + sTaillePastille + a.f.꿹꿻() + Chr(34))
                sHtml = sHtml + a.f.꿹꿮()
            End If
            If bNumerotation Then
                sHtml = sHtml + (a.f.꿹꿜() + FontSelection + Chr(34) + a.f.뀃꿕() + Chr(34) + a.f.뀃뀋())
                ' The number is offset from 52% of the width, less its length. With sWidth 20, a
                ' 4-character number and dCoeff 2, (10.4-4)*2 = 12.8, which rounds to 13.
                sHtml = sHtml + (a.f.뀃뀏() & CStr(CInt((0.52 * sWidth - sNumero.Length) * dCoeff)) & a.f.뀃뀶())
                sHtml = sHtml + (a.f.뀃꿳() & CStr(CInt(sHeight * dCoeff) + 3) & a.f.뀃뀶())
                sHtml = sHtml + (a.f.뀃뀻() & CStr(CInt(2.5 * dCoeff)) & a.f.뀃뀉())
                sHtml = sHtml + sNumero
                sHtml = sHtml + a.f.꿹꿭()
            End If
            If bValeurCouleur Then
                ' The two branches differ only in the vertical offset. When 뀭뀝 is 0 it is fixed at
                ' CInt(5.5*dCoeff); otherwise it depends on the height.
                If 뀭뀝 = 0 Then
                    Dim oTaille As Object = MesurerTexte(dCoeff, sCouleur)
                    sHtml = sHtml + (a.f.꿹꿜() + FontSelection + Chr(34) + a.f.뀃꿕() + Chr(34) + a.f.뀃뀋())
                    ' The caption is centred by subtracting a measured SizeF member from half the
                    ' scaled width.
                    sHtml = sHtml + (a.f.뀃뀏() & CStr(CInt(sWidth * dCoeff / 2 - CallByName(oTaille, a.f.꿹뀰(), CallType.Get))) & a.f.뀃뀶())
                    sHtml = sHtml + (a.f.꿹뀻() & CStr(CInt(5.5 * dCoeff)) & a.f.뀃뀶())
                    sHtml = sHtml + (a.f.뀃뀻() & CStr(CInt(3 * dCoeff)) & a.f.뀃뀉())
                    sHtml = sHtml + sCouleur
                    sHtml = sHtml + a.f.꿹꿭()
                Else
                    Dim oTaille As Object = MesurerTexte(dCoeff, sCouleur)
                    sHtml = sHtml + (a.f.꿹꿜() + FontSelection + Chr(34) + a.f.뀃꿕() + Chr(34) + a.f.뀃뀋())
                    sHtml = sHtml + (a.f.뀃뀏() & CStr(CInt(sWidth * dCoeff / 2 - CallByName(oTaille, a.f.꿹뀰(), CallType.Get))) & a.f.뀃뀶())
                    ' CInt(True) is -1, so numbering adds 3 units. With sHeight 15 and dCoeff 2,
                    ' the offset is 39 with numbering and 33 without.
                    sHtml = sHtml + (a.f.꿹뀘() & CStr(CInt((sHeight + 1.5 - 3 * CInt(bNumerotation)) * dCoeff)) & a.f.뀃뀶())
                    sHtml = sHtml + (a.f.뀃뀻() & CStr(CInt(3 * dCoeff)) & a.f.뀃뀉())
                    sHtml = sHtml + sCouleur
                    sHtml = sHtml + a.f.꿹꿭()
                End If
            End If
            sHtml = sHtml + a.f.뀃꿙()
        ElseIf bTextes Then
            ' sNumero must have at least 8 characters, or Substring throws.
            Dim sIdentifiant As String = a.f.꿏꿝() & sNumero.Substring(6, 2)
            Dim nPosSeparateur As Object = InStr(1, sCouleur, a.f.뀃뀘(), CompareMethod.Binary)
            ' Without the separator, sCouleur is replaced by a default value, and taking position
            ' 2 makes the size its first character.
            If nPosSeparateur = 0 Then
                sCouleur = a.f.꿹뀤()
                nPosSeparateur = 2
            End If
            ' The text before the separator is divided by 3. For example, "12" gives 4, and with
            ' dCoeff 2 that becomes a font size of 8.
            Dim dTaillePolice As Object = CDbl(Mid(sCouleur, 1, CInt(nPosSeparateur - 1))) / 3
            Dim nPosCouleur As Object = InStr(1, sCouleur, a.f.꿹뀍(), CompareMethod.Binary)
            ' A colour marker needs 7 characters from its position, or Substring throws.
            If nPosCouleur = 0 Then
                꿍뀺 = a.f.꿹뀂()
            Else
                꿍뀺 = sCouleur.Substring(CInt(nPosCouleur - 1), 7)
            End If
            sHtml = sHtml + (a.f.꿹뀭() & sNumero & a.f.꿶뀳())
            If bZoom Then
                sHtml = sHtml + a.f.꿹꿏()
            End If
            sHtml = sHtml + a.f.꿹뀧()
            ' The last character of sCouleur selects up to two extra pieces.
            If sCouleur.Substring(sCouleur.Length - 1, 1) = a.f.꿒꿋() Then
                sHtml = sHtml + a.f.꿹뀴()
            End If
            If sCouleur.Substring(sCouleur.Length - 1, 1) = a.f.꿹뀱() Then
                sHtml = sHtml + a.f.꿹뀊()
            End If
            sHtml = sHtml + (a.f.꿹뀣() & CStr(CInt(sX * dCoeff)) & a.f.꿹꿺())
            sHtml = sHtml + (a.f.꿹꿿() & CStr(CInt(sY * dCoeff)) & a.f.꿹꿺())
            sHtml = sHtml + (a.f.꿹뀳() & sIdentifiant & a.f.꿹꿗())
            sHtml = sHtml + a.f.꿹꿣()
            sHtml = sHtml + a.f.꿹뀚()
            sHtml = sHtml + (a.f.꿹꿑() + FontSelection + Chr(34) + a.f.꿹뀪() + Chr(34) + 꿍뀺 + Chr(34) + a.f.뀃꿕() + Chr(34))
            sHtml = sHtml + (a.f.뀃뀻() & CStr(CInt(dTaillePolice * dCoeff)) & a.f.꿹꿺())
            ' Each of these three tests picks one of two pieces, depending on whether a marker
            ' occurs in sCouleur.
            If InStr(1, sCouleur, a.f.꿹뀮(), CompareMethod.Binary) <> 0 Then
                sHtml = sHtml + a.f.꿹뀫()
            Else
                sHtml = sHtml + a.f.꿹끃()
            End If
            If InStr(1, sCouleur, a.f.꿹꿋(), CompareMethod.Binary) <> 0 Then
                sHtml = sHtml + a.f.꿹뀷()
            Else
                sHtml = sHtml + a.f.꿹뀝()
            End If
            If InStr(1, sCouleur, a.f.뀩뀗(), CompareMethod.Binary) <> 0 Then
                sHtml = sHtml + a.f.꿹뀇()
            Else
                sHtml = sHtml + a.f.꿹뀿()
            End If
            sHtml = sHtml + (a.f.꿹꿣() & sObservation.Replace(a.f.꿹뀞(), a.f.꿹꿟()))
            sHtml = sHtml + a.f.꿹꿭()
            sHtml = sHtml + a.f.뀃꿙()
        End If
        Return sHtml
    End Function

    ''' <summary>
    ''' A 1x1 bitmap exists only to provide a Graphics object for MeasureString. The size is rounded
    ''' by CInt, so a value below 0.5 gives 0, which the Font constructor rejects.
    ''' </summary>
    Private Function MesurerTexte(ByVal dTaille As Double, ByVal sTexte As String) As SizeF
        Dim oTaille As SizeF
        Dim oPolice As New Font(CStr(FontSelection), CInt(dTaille), FontStyle.Regular)
        Dim oImage As New Bitmap(1, 1, PixelFormat.Format32bppArgb)
        Dim oGraphics As Graphics = Graphics.FromImage(oImage)
        oTaille = oGraphics.MeasureString(sTexte, oPolice)
        oGraphics.Dispose()
        oImage.Dispose()
        oPolice.Dispose()
        Return oTaille
    End Function

End Class
