''' <summary>
''' Shares one default host-and-port constant and an authentication-mode enumeration valued zero
''' through two.
''' </summary>
Module ModDeclaration


    Public Const DEFAULT_HOST As String = "reports.example:1020"

    Enum AuthMode
        None = 0
        WebFTP = 1
        WebFTP_HTTP = 2
    End Enum
End Module
