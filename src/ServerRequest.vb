''' <summary>
''' Base of every request that a caller sends to the server.
''' </summary>
<Serializable()>
Public MustInherit Class ServerRequest

    Enum DBAccessLevel
        None
        Read
    End Enum

    Public MustOverride Function DBAccessRequired() As DBAccessLevel

End Class

<Serializable()>
Public MustInherit Class QueryServerRequest
    Inherits ServerRequest
End Class

<Serializable()>
Public MustInherit Class IndexQueryServerRequest
    Inherits QueryServerRequest
End Class
