Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports ZalvaRen.Cimera.Common
Imports ZalvaRen.Cimera.Server

' Builds one request of each kind from the arguments, sends each through a binary round trip as it
' would cross to the server, and prints what the copy asks for.
Module Program

    ''' <summary>
    ''' Serializes the request into memory and deserializes it back, giving a separate copy built as
    ''' a receiving side would build it; returned as Object, so callers reach its members
    ''' late-bound.
    ''' </summary>
    Function SentCopy(ByVal rzRequest As ServerRequest) As Object
        Dim zStream As New MemoryStream()
        Dim zFormatter As New BinaryFormatter()
        zFormatter.Serialize(zStream, rzRequest)
        ' Rewinds to the start; left at the end after writing, Deserialize would find nothing to
        ' read.
        zStream.Position = 0
        Return zFormatter.Deserialize(zStream)
    End Function

    Sub Show(ByVal rzCopy As Object, ByVal rstrAsks As String)
        Console.WriteLine("{0} ({1}): {2}", rzCopy.GetType().Name, rzCopy.DBAccessRequired(), rstrAsks)
    End Sub

    Sub Main(ByVal args As String())
        ' Arguments are taken by position, six in all, and Enum.Parse takes the action by member
        ' name, such as ApplyUpdates.
        Dim eAction = [Enum].Parse(GetType(ServerRequest_ExtractDatabaseMaintenance.eExtractDataBaseAction), args(1))
        Dim zExtract = SentCopy(New ServerRequest_ExtractDatabaseMaintenance(args(0), eAction))
        Show(zExtract, zExtract.TextDescription() & ", table prefix " & zExtract.TablePrefix)
        Dim zNewMember = SentCopy(New ServerRequest_GetNewItemLibraryMember(args(3)))
        Show(zNewMember, zNewMember.Filename)
        Dim zMember = SentCopy(New ServerRequest_GetItemLibraryMember(args(2)))
        Show(zMember, zMember.MemberID)
        Dim zPlugIn = SentCopy(New ServerRequest_GetPlugInFile(args(4)))
        Show(zPlugIn, zPlugIn.RelativeFilePath)
        Dim zPage = SentCopy(New ServerRequest_IndexQueryGetPage(New FullTextSearchResultsRef(), args(5), New ReadPermittedBucketsAndItemTypes()))
        Show(zPage, "page " & zPage.PageNumber)
    End Sub

End Module
