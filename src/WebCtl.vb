''' <summary>The request headers sent with every download from the data server.</summary>
Module WebCtl

    Public Const WEBCTL_CLIENT_USER_AGENT_HEADERS_NAME As String = "User-Agent"
    Public Const WEBCTL_CLIENT_USER_AGENT_HEADERS_VALUE As String = "Mozilla/4.0 (compatible; BlueDolphin2)"
    Public Const WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_NAME As String = "Content-Type"
    Public Const WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_VALUE As String = "application/x-www-form-urlencoded"

End Module
