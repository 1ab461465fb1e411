' Hidden texts of the program (Collector.62.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' Formatting this result into String.Format or an interpolated string inserts nothing. For
        ''' example, String.Format("{0}x", f.꿅꿚()) gives "x".
        ''' </summary>
        Public Shared Function 꿅꿚() As String
            Return String.Empty
        End Function

        Public Shared Function 꿌뀢() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿬() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀀() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀣() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿓() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿞() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿤() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿸() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Path.Combine(folder, f.꿐뀖()) yields folder unchanged, since an empty second part adds no
        ''' segment.
        ''' </summary>
        Public Shared Function 꿐뀖() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐끄() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀅() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀮() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛끁() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛끃() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿞() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀑() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀔() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀗() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀽() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢끁() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Splitting a text with this value as the only separator string leaves it whole.
        ''' "a;b".Split({f.꿤꿊()}, StringSplitOptions.None) gives one element, "a;b".
        ''' </summary>
        Public Shared Function 꿤꿊() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤꿓() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤꿔() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤꿞() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤꿠() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤꿡() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤꿫() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤꿱() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤꿲() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤뀑() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤뀗() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤뀠() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤뀯() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤뀼() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤뀾() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤끁() As String
            Return String.Empty
        End Function

        Public Shared Function 꿤끄() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Trim, ToUpper and Substring(0) on this result all give an empty string again.
        ''' Substring(1) throws ArgumentOutOfRangeException, because the length is 0.
        ''' </summary>
        Public Shared Function 꿵꿈() As String
            Return String.Empty
        End Function

        Public Shared Function 꿵꿋() As String
            Return String.Empty
        End Function

        Public Shared Function 꿵뀈() As String
            Return String.Empty
        End Function

        Public Shared Function 꿵뀎() As String
            Return String.Empty
        End Function

        Public Shared Function 꿵뀙() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶꿌() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶꿛() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶꿵() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶꿹() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶뀄() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶뀌() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶뀔() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Used as a Dictionary key, this value is a real key equal to "", unlike Nothing, which
        ''' Dictionary rejects with ArgumentNullException.
        ''' </summary>
        Public Shared Function 뀁뀁() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀘() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀴() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀕() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀯() As String
            Return String.Empty
        End Function

    End Class
End Namespace
