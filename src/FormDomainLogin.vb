''' <summary>
''' Form class whose body here declares no members.
''' </summary>
Public Class FormDomainLogin
End Class
