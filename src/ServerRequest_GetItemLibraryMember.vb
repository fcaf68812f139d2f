' Two serializable request objects, one holding a file name and one a member ID, both asking for
' Read database access; the constructors set only those inputs, leaving the other public fields as
' Nothing.
Imports ZalvaRen.Cimera.Common
Imports ZalvaRen.Cimera.Common.Utilities

<Serializable()>
Public Class ServerRequest_GetNewItemLibraryMember
    Inherits ServerRequest

    Public Filename As String
    Public ILMID As String
    Public NewItemLibraryMember As INewRemoteFile

    Public Sub New(ByVal rstrFilename As String)
        Filename = rstrFilename
    End Sub

    Public Overrides Function DBAccessRequired() As ServerRequest.DBAccessLevel
        Return DBAccessLevel.Read
    End Function

End Class

<Serializable()>
Public Class ServerRequest_GetItemLibraryMember
    Inherits QueryServerRequest

    Public MemberID As String
    Public ItemLibraryMember As IReadOnlyRemoteFile

    Public Sub New(ByVal rstrMemberID As String)
        ' Upper-casing turns "abc1" and "ABC1" into the same MemberID; a Nothing argument throws
        ' here.
        MemberID = rstrMemberID.ToUpper
    End Sub

    Public Overrides Function DBAccessRequired() As ServerRequest.DBAccessLevel
        Return DBAccessLevel.Read
    End Function

End Class
