' Hidden texts of the program (Collector.58.vb: Chaine_Lettrine("key"), the same keys as a.f.key()),
' left empty: every key gives String.Empty.
Module Lettrines

    Public Function Chaine_Lettrine(ByVal Cle As String) As String
        Return String.Empty
    End Function

End Module
