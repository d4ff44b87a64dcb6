' Stand-in for the licence library that cryptic's splash asks (Licensor.Licensor): it holds no
' keys and always refuses, answering -6, so the splash reads "Activation Required".
Public Class Licensor
    Public ServiceMode As Boolean

    Public Function ValidateKey(ByVal product As String) As Integer
        Return -6
    End Function
End Class
