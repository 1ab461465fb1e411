' Hidden texts of the program (Collector.17.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' It is Shared and parameterless, like the functions in the other parts of f. It needs no
        ''' object of f and no earlier call, and it returns a string of Length 0 that is never
        ''' Nothing.
        ''' </summary>
        Public Shared Function 꿐꿕() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿖() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿘() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿙() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿦() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿧() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿨() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿰() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿳() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿷() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿼() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿽() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿾() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Splitting its result with String.Split returns a one-element array holding an empty
        ''' string, not an empty array. Code that counts pieces therefore sees 1.
        ''' </summary>
        Public Shared Function 꿐뀉() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀋() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀏() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀐() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀡() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀢() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀦() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀬() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀲() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀶() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀺() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐끂() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Comparisons with its result behave as follows. String.Compare ranks it before any
        ''' non-empty string. "x".StartsWith(뀀뀐()) and "x".Contains(뀀뀐()) are both True.
        ''' </summary>
        Public Shared Function 뀀뀐() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Like the group of functions that follows, it keeps no field and does not call the other
        ''' functions of f. Each function in this file gives its result independently of the rest.
        ''' </summary>
        Public Shared Function 뀟꿅() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿇() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿋() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿌() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿍() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿎() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿏() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿐() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿑() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿒() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿗() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿛() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿜() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿝() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿢() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿣() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿤() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿪() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿬() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿭() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿮() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿯() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Its result has no characters, so indexing it, for example 뀟꿵()(0) or .Chars(0), throws
        ''' IndexOutOfRangeException. Substring(0) and Substring(0, 0) both return a zero-length
        ''' string.
        ''' </summary>
        Public Shared Function 뀟꿵() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿶() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿹() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿺() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿻() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟꿿() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀀() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀁() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀂() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀃() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀄() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀇() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀊() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀌() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀍() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Trim, ToUpper and ToLower on its result each give a string of Length 0 again. Replace on
        ''' it finds nothing to replace.
        ''' </summary>
        Public Shared Function 뀟뀓() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀔() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀘() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀚() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀜() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀝() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀞() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀟() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀣() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀤() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀧() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀨() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀩() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀪() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀫() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Each name must remain unique across all the parts of f. This function shares the class
        ''' with those in the other partial files of namespace a.
        ''' </summary>
        Public Shared Function 뀟뀭() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀮() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀰() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀱() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀳() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀴() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀷() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀸() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀹() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀻() As String
            Return String.Empty
        End Function

        Public Shared Function 뀟뀿() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' It is the last function of this part and the class ends right after it. Its result has
        ''' Length 0, like the result of every other function in this file.
        ''' </summary>
        Public Shared Function 뀟끃() As String
            Return String.Empty
        End Function

    End Class
End Namespace
