Friend Class WebConnection

    Private _AuthMethod As AuthMode
    Private _sHost As String
    Private _sDrive As String
    Private _sFolder As String
    Private _sFTPuser As String
    Private _sFTPpass As String
    Private _sHTTPpass As String

    Property AuthenticationMethod() As AuthMode
        Get
            Return _AuthMethod
        End Get
        Set(ByVal value As AuthMode)
            _AuthMethod = value
        End Set
    End Property

    Property Host() As String
        Get
            Return _sHost
        End Get
        Set(ByVal value As String)
            _sHost = StripHost(value)
        End Set
    End Property

    ReadOnly Property Address() As String
        Get
            Return "http://" & _sHost
        End Get
    End Property

    Property Drive() As String
        Get
            Return _sDrive
        End Get
        Set(ByVal value As String)
            _sDrive = value
        End Set
    End Property

    Property Folder() As String
        Get
            Return _sFolder
        End Get
        Set(ByVal value As String)
            _sFolder = value
        End Set
    End Property

    Property FTPUser() As String
        Get
            Return _sFTPuser
        End Get
        Set(ByVal value As String)
            _sFTPuser = value
        End Set
    End Property

    Property FTPPassword() As String
        Get
            Return _sFTPpass
        End Get
        Set(ByVal value As String)
            _sFTPpass = value
        End Set
    End Property

    Property HTTPPassword() As String
        Get
            Return _sHTTPpass
        End Get
        Set(ByVal value As String)
            _sHTTPpass = value
        End Set
    End Property

    Public Sub New(ByVal shost As String, ByRef AuthM As AuthMode, ByRef sDrive As String, ByRef sFolder As String, Optional ByVal userFTP As String = "", Optional ByVal passFTP As String = "", Optional ByVal userHTTP As String = "", Optional ByVal passHTTP As String = "")
        _AuthMethod = AuthM
        _sHost = StripHost(shost)
        _sDrive = sDrive
        _sFolder = sFolder
        If userFTP.Length = 0 Then
            _sFTPuser = "root"
        Else
            _sFTPuser = userFTP
        End If
        _sFTPpass = passFTP
        If passHTTP.Length = 0 Then
            _sHTTPpass = "12345678"
        Else
            _sHTTPpass = passHTTP
        End If
    End Sub

    Private Function StripHost(ByVal sOrig As String) As String
        Dim rValue As String
        Dim arrHost() As String
        Try
            rValue = sOrig
            If sOrig.Length = 0 Then
                rValue = "sample-server.example:1020"
            End If
            If sOrig.Contains("//") Then
                arrHost = sOrig.Substring(sOrig.IndexOf("//") + 2).Split("/")
                rValue = arrHost(0)
            End If
            Return rValue
        Catch ex As Exception
            Return "sample-server.example:1020"
        End Try
    End Function

End Class
