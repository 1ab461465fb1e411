' Hidden texts of the program (Collector.15.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' It works like the functions of the other parts of f: it is Shared, takes no argument and
        ''' keeps no state, and its result has Length 0. Calling it repeatedly or from several
        ''' threads gives the same result each time.
        ''' </summary>
        Public Shared Function 꿐꿉() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿊() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿔() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿠() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿡() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿥() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿫() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿱() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐꿲() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀅() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀑() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Its name must stay distinct from those in the other parts of Partial class f. Two
        ''' parameterless functions with one name in the same class would not compile, wherever the
        ''' parts are placed.
        ''' </summary>
        Public Shared Function 꿐뀒() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀕() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀗() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀠() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀯() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐뀾() As String
            Return String.Empty
        End Function

        Public Shared Function 꿐끁() As String
            Return String.Empty
        End Function

        Public Shared Function 꿒뀤() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿋() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢꿫() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀈() As String
            Return String.Empty
        End Function

        Public Shared Function 꿢뀉() As String
            Return String.Empty
        End Function

        Public Shared Function 꿦() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Passing its result to String.Concat or a StringBuilder.Append adds no characters.
        ''' Passing it to CInt or CDec is a different case: converting a zero-length string to a
        ''' number throws an InvalidCastException rather than yielding 0.
        ''' </summary>
        Public Shared Function 뀀뀅() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' It is the last function of this part. Nothing here depends on the order of the
        ''' declarations above, so functions can be added or removed anywhere in the class body.
        ''' </summary>
        Public Shared Function 뀩뀗() As String
            Return String.Empty
        End Function
    End Class
End Namespace
