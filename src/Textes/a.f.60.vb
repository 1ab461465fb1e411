' Hidden texts of the program (Collector.60.vb), left empty: a.f members return String.Empty.
Namespace Global.a
    Partial Public NotInheritable Class f

        Public Shared Function 꿛뀶() As String
            Return String.Empty
        End Function

        Public Shared Function 꿶꿬() As String
            Return String.Empty
        End Function

    End Class
End Namespace
