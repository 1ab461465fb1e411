' Hidden texts of the program (Collector.37.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' Because 꿅꿓 is a parameterless Shared Function, AddressOf f.꿅꿓 can be assigned to a
        ''' Func(Of String). Invoking that delegate gives the same empty text as a direct call.
        ''' </summary>
        Public Shared Function 꿅꿓() As String
            Return String.Empty
        End Function

        Public Shared Function 꿅뀐() As String
            Return String.Empty
        End Function

        Public Shared Function 꿅뀬() As String
            Return String.Empty
        End Function

        Public Shared Function 꿅뀾() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿖() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' IO.Path.Combine returns its first argument when the second is empty, so
        ''' IO.Path.Combine("dir", f.꿶꿣()) is "dir".
        ''' </summary>
        Public Shared Function 꿶꿣() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶뀳() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹꿬() As String
            Return String.Empty
        End Function

        Public Shared Function 꿹뀀() As String
            Return String.Empty
        End Function

        Public Shared Function 뀀뀱() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿆() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿈() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿓() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿔() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿕() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿖() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿘() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' StringBuilder.Append(f.뀃꿙()) leaves the builder's Length unchanged: a builder that holds
        ''' "ab" still has Length 2 afterwards.
        ''' </summary>
        Public Shared Function 뀃꿙() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿚() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿜() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿦() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿧() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿨() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿩() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿫() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿰() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿱() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿳() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿷() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿸() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿼() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿽() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃꿾() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀆() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀈() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀉() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀋() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' The result can be a Dictionary(Of String, T) key because it is not Nothing. However,
        ''' every function returning String.Empty maps to the same key, so storing results from two
        ''' of them overwrites the first entry.
        ''' </summary>
        Public Shared Function 뀃뀎() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀏() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀐() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀒() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀖() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀙() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀛() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀞() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀡() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀢() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀣() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀥() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀦() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀫() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀬() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀮() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀰() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀲() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀵() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀶() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀺() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀻() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀼() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃뀽() As String
            Return String.Empty
        End Function

        Public Shared Function 뀃끂() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Any text starts and ends with the empty string, so "abc".StartsWith(f.뀃끄()) and
        ''' "abc".EndsWith(f.뀃끄()) are both True, and prefix or suffix checks built on this result
        ''' pass for every input.
        ''' </summary>
        Public Shared Function 뀃끄() As String
            Return String.Empty
        End Function

    End Class
End Namespace
