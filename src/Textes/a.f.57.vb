' Hidden texts of the program (Collector.57.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        ''' <summary>
        ''' Like every function in f, this one has no body beyond its Return. Its value cannot sit
        ''' in a Const declaration, because a function call is not a constant expression.
        ''' </summary>
        Public Shared Function 꿛꿡() As String
            Return String.Empty
        End Function

        Public Shared Function 꿏뀷() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Comparing with "" gives True under both = and String.Equals, so a test such as f.뀌꿾() =
        ''' "" picks the empty branch.
        ''' </summary>
        Public Shared Function 뀌꿾() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀃() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀗() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛꿞() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛꿠() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛꿫() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀾() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛꿔() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛뀯() As String
            Return String.Empty
        End Function

        Public Shared Function 꿛꿱() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Passing this result as the old value of String.Replace throws ArgumentException in .NET,
        ''' because the searched text may not be empty.
        ''' </summary>
        Public Shared Function 꿛꿓() As String
            Return String.Empty
        End Function

    End Class
End Namespace
