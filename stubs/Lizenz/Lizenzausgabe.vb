' Stand-in for the licence issuer. Computing a licence key is not this program's work:
' every request is refused and nothing is computed, so the program stays in demo mode.
Public Module Lizenzausgabe
    Public Function LizenzBerechnen(ByVal Produkt As String, ByVal Firma As String, ByVal Ort As String, ByVal Land As String) As String
        Throw New InvalidOperationException("Lizenz abgelehnt / licence refused")
    End Function
End Module
