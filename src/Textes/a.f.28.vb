' Hidden texts of the program (Collector.28.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' String.IsNullOrEmpty(f.꿅뀯()) and String.IsNullOrWhiteSpace(f.꿅뀯()) both return True, so
        ''' any guard built on either check treats this text as missing.
        ''' </summary>
        Public Shared Function 꿅뀯() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿕() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿘() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿙() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿧() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿰() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿳() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿼() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿽() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀉() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀋() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' f.꿎뀏().Substring(0) is "", but Substring(1) throws ArgumentOutOfRangeException because
        ''' start index 1 is past Length 0.
        ''' </summary>
        Public Shared Function 꿎뀏() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀐() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀡() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀦() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀲() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎뀶() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏뀜() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿠() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀺() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀾() As String
            Return String.Empty
        End Function

        Public Shared Function 꿯꿹() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' A format string with no placeholders is returned as it is, so String.Format(f.뀸꿅(), 42)
        ''' is "" and the argument 42 does not appear in the result.
        ''' </summary>
        Public Shared Function 뀸꿅() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿇() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿋() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿌() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿍() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿎() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿏() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿐() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿑() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿒() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿗() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿛() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' An empty string sorts before any non-empty text, so String.Compare(f.뀸꿜(), "a") returns
        ''' a negative number.
        ''' </summary>
        Public Shared Function 뀸꿜() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿝() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿢() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿣() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿤() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿪() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿬() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿭() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿮() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿯() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿵() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿶() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿹() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿺() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿻() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿿() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀀() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀁() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀂() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀃() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' As a separator, the result joins parts with nothing between them: String.Join(f.뀸뀄(),
        ''' New String() {"a", "b"}) is "ab", Length 2.
        ''' </summary>
        Public Shared Function 뀸뀄() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀇() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀊() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀌() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀍() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀓() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀔() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀘() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀚() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀜() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀝() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀟() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀣() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀤() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀧() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀨() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Trim, ToUpper and ToLower all leave the result as "", with Length 0.
        ''' </summary>
        Public Shared Function 뀸뀩() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀪() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀫() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀭() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀮() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀰() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀱() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀳() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀴() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀷() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀸() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀹() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀻() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸뀿() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' 뀸끃 takes no argument and returns the String.Empty field, like every other function in
        ''' this file, so f.뀸끃() = f.꿅뀯() is True.
        ''' </summary>
        Public Shared Function 뀸끃() As String
            Return String.Empty
        End Function

    End Class
End Namespace
