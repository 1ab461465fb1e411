' Hidden texts of the program (Collector.53.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' The function is Shared, so callers reach it as f.꿛꿮() without an instance. Because f is
        ''' Partial, every function name must be unique across all its parts: reusing a name from
        ''' another part fails to compile.
        ''' </summary>
        Public Shared Function 꿛꿮() As String
            ' String.Empty is one shared instance, so each call hands back the same zero-length
            ' string and never Nothing. Callers need no null check: String.IsNullOrEmpty is True
            ' and Length is 0.
            Return String.Empty
        End Function

        Public Shared Function 꿛꿜() As String
            Return String.Empty
        End Function

        Public Shared Function 꿯뀱() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀢() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛꿭() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢끂() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' When spliced into a larger text with &amp;, the result adds no characters. For example,
        ''' "A" &amp; f.꿛뀰() &amp; "B" gives "AB".
        ''' </summary>
        Public Shared Function 꿛뀰() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀻() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀘() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀖() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀤() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀍() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀂() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀧() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' A search for this value always matches at the start. "abc".IndexOf(f.뀁뀮()) is 0, and
        ''' StartsWith and Contains return True for any string.
        ''' </summary>
        Public Shared Function 뀁뀮() As String
            Return String.Empty
        End Function

        Public Shared Function 꿌뀍() As String
            Return String.Empty
        End Function

        Public Shared Function 꿎꿔() As String
            Return String.Empty
        End Function

        Public Shared Function 뀸꿙() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏꿻() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀌() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀴() As String
            Return String.Empty
        End Function

        Public Shared Function 뀌뀆() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶꿏() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶꿒() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶뀩() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶꿍() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿞() As String
            Return String.Empty
        End Function

        Public Shared Function 뀌끄() As String
            Return String.Empty
        End Function

        Public Shared Function 꿍꿼() As String
            Return String.Empty
        End Function

        Public Shared Function 꿍뀏() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿩() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀶() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' This function takes no parameters and reads no state, so its result is the same on every
        ''' call and in any order of calls.
        ''' </summary>
        Public Shared Function 꿛뀱() As String
            Return String.Empty
        End Function

    End Class
End Namespace
