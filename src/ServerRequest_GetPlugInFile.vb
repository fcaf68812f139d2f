<Serializable()>
Public Class ServerRequest_GetPlugInFile
    Inherits QueryServerRequest

    Public RelativeFilePath As String

    Public PlugInFile As IReadOnlyRemoteFile

    Public Sub New( _
        ByVal rstrPlugInRelativePath As String _
      )

        ' The path is kept exactly as given, not upper-cased.
        RelativeFilePath = rstrPlugInRelativePath

    End Sub

    Public Overrides Function DBAccessRequired() As ServerRequest.DBAccessLevel
        ' Unlike the other query requests, which ask for Read, fetching a plug-in needs no
        ' database access.
        Return DBAccessLevel.None
    End Function

End Class
