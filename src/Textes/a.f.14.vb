' Hidden texts of the program (Collector.14.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' Shared with no parameters, so it is called on class f itself with no instance and no
        ''' setup beforehand. It reads and writes no field, so calls can come in any order and each
        ''' one gives an equal result: a string of Length 0, not Nothing.
        ''' </summary>
        Public Shared Function 꿌뀇() As String
            Return String.Empty
        End Function

        Public Shared Function 꿍꿒() As String
            Return String.Empty
        End Function

        Public Shared Function 꿍뀭() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿋() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿑() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿗() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿝() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿟() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿣() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿮() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿴() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' f is Partial, so every part of it in namespace a compiles into one class. A
        ''' parameterless function declared here must therefore keep a name that no other part of f
        ''' uses, or the class will not build.
        ''' </summary>
        Public Shared Function 꿐꿺() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿿() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀂() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀇() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀊() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀍() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀘() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀚() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀝() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀞() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀣() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀤() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀧() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀪() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀫() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Joining its result onto other text leaves that text as it was; for example, "abc" &amp;
        ''' 꿐뀮() gives "abc".
        ''' </summary>
        Public Shared Function 꿐뀮() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀰() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀱() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀳() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀴() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀷() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀻() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀿() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐끀() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐끃() As String
            Return String.Empty
        End Function

        Public Shared Function 꿒꿋() As String
            Return String.Empty
        End Function

        Public Shared Function 꿒뀒() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿆() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀵() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀼() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Every call hands back the String.Empty instance itself. Two results therefore compare
        ''' equal both with = and with Is, and String.IsNullOrEmpty is True for each.
        ''' </summary>
        Public Shared Function 뀐() As String
            Return String.Empty
        End Function

        Public Shared Function 뀓() As String
            Return String.Empty
        End Function

        Public Shared Function 뀫() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' It is the last function of this part. Like every member above it, it is self-contained,
        ''' so it can be removed or changed without touching the others in this file.
        ''' </summary>
        Public Shared Function 뀶() As String
            Return String.Empty
        End Function
    End Class
End Namespace
