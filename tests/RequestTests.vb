Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Xunit
Imports ZalvaRen.Cimera.Common
Imports ZalvaRen.Cimera.Server
Imports ZalvaRen.Cimera.Server.ServerRequest
Imports ZalvaRen.Cimera.Server.ServerRequest_ExtractDatabaseMaintenance

''' <summary>
''' Each test builds one request and checks what it keeps and which database access level it
''' reports; the last checks that all of them survive a binary round trip.
''' </summary>
Public Class RequestTests

    <Fact>
    Public Sub ExtractDatabaseMaintenanceLabelsEachActionByItsWireValue()
        Dim request As New ServerRequest_ExtractDatabaseMaintenance("EX_", eExtractDataBaseAction.ApplyUpdates)
        Assert.Equal("EX_", request.TablePrefix)
        Assert.Equal(eExtractDataBaseAction.ApplyUpdates, request.eExtractDBAction)
        Assert.Equal(DBAccessLevel.None, request.DBAccessRequired())

        ' Labels are listed in the enum's numeric order, so value 3 must read Apply Updates and
        ' value 4 Get Log Data.
        Dim labels = {"Drop Tables", "Create", "Extract Database Schema Request", "Apply Updates", "Get Log Data", "Get Schema From Metadata"}
        For value = 0 To 5
            request.eExtractDBAction = CType(value, eExtractDataBaseAction)
            Assert.Equal(labels(value), request.TextDescription())
        Next
        ' Six lies past the last listed action; xUnit's Assert.Throws(Of Exception) passes only
        ' for that exact type, not a subclass.
        request.eExtractDBAction = CType(6, eExtractDataBaseAction)
        Assert.Throws(Of Exception)(Function() request.TextDescription())
    End Sub

    <Fact>
    Public Sub GetNewItemLibraryMemberKeepsFileNameAndNeedsRead()
        Dim request As New ServerRequest_GetNewItemLibraryMember("Drawing.dwg")
        Assert.Equal("Drawing.dwg", request.Filename)
        Assert.Equal(DBAccessLevel.Read, request.DBAccessRequired())
    End Sub

    <Fact>
    Public Sub GetItemLibraryMemberUpperCasesIDAndNeedsRead()
        Dim request As New ServerRequest_GetItemLibraryMember("ab12c")
        ' Lower-case letters come back upper-cased, so ab12c is kept as AB12C.
        Assert.Equal("AB12C", request.MemberID)
        Assert.Equal(DBAccessLevel.Read, request.DBAccessRequired())
        ' A missing ID is expected to fail at construction with NullReferenceException rather than
        ' later.
        Assert.Throws(Of NullReferenceException)(Function() New ServerRequest_GetItemLibraryMember(Nothing))
    End Sub

    <Fact>
    Public Sub GetPlugInFileKeepsPathAsGivenAndNeedsNone()
        Dim request As New ServerRequest_GetPlugInFile("PlugIns\Viewer.dll")
        ' The backslash path is expected unchanged, with no normalising of separators.
        Assert.Equal("PlugIns\Viewer.dll", request.RelativeFilePath)
        Assert.Equal(DBAccessLevel.None, request.DBAccessRequired())
    End Sub

    <Fact>
    Public Sub IndexQueryGetPageKeepsUncheckedPageAndNeedsRead()
        Dim results As New FullTextSearchResultsRef()
        Dim permissions As New ReadPermittedBucketsAndItemTypes()
        ' A page number of -1 is accepted, so the request is expected to do no range check.
        Dim request As New ServerRequest_IndexQueryGetPage(results, -1, permissions)
        ' Assert.Same requires the very objects passed in to be held, not copies.
        Assert.Same(results, request.Results)
        Assert.Equal(-1, request.PageNumber)
        Assert.Same(permissions, request.ReadPermittedBucketsAndItemTypes)
        Assert.Equal(DBAccessLevel.Read, request.DBAccessRequired())
    End Sub

    <Fact>
    Public Sub EveryRequestSurvivesBinarySerialization()
        Dim stream As New MemoryStream()
        Dim formatter As New BinaryFormatter()
        ' Serializing the whole array in one call requires every request type, and the objects
        ' they carry, to be marked serializable.
        formatter.Serialize(stream, New ServerRequest() {
            New ServerRequest_ExtractDatabaseMaintenance("EX_", eExtractDataBaseAction.GetLogData),
            New ServerRequest_GetNewItemLibraryMember("Drawing.dwg"),
            New ServerRequest_GetItemLibraryMember("M1"),
            New ServerRequest_GetPlugInFile("PlugIns\Viewer.dll"),
            New ServerRequest_IndexQueryGetPage(New FullTextSearchResultsRef(), 3, New ReadPermittedBucketsAndItemTypes())})
        stream.Position = 0
        ' Members below are read late-bound, since the copies are typed only as Object.
        Dim copies As Object() = formatter.Deserialize(stream)
        Assert.Equal("EX_ Get Log Data", CStr(copies(0).TablePrefix & " " & copies(0).TextDescription()))
        Assert.Equal("Drawing.dwg", CStr(copies(1).Filename))
        Assert.Equal("M1", CStr(copies(2).MemberID))
        Assert.Equal("PlugIns\Viewer.dll", CStr(copies(3).RelativeFilePath))
        Assert.Equal(3, CInt(copies(4).PageNumber))
        ' Only non-null is checked, because the round trip yields new instances, so identity with
        ' the originals cannot hold.
        Assert.NotNull(copies(4).Results)
        Assert.NotNull(copies(4).ReadPermittedBucketsAndItemTypes)
    End Sub

End Class
