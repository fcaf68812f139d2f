' Serializable request for one page of full-text search results that asks for Read database
' access. The constructor stores the results reference, page number and read permissions
' unchanged, and leaves Page as Nothing.
Imports ZalvaRen.Cimera.Common

<Serializable()>
Public Class ServerRequest_IndexQueryGetPage
    Inherits IndexQueryServerRequest

    Public Results As FullTextSearchResultsRef

    ''' <summary>
    ''' Stored without a range check, so zero or negative values pass through as given.
    ''' </summary>
    Public PageNumber As Integer

    Public ReadPermittedBucketsAndItemTypes As ReadPermittedBucketsAndItemTypes

    Public Page As IndexQueryPage

    Public Sub New( _
        ByVal riResults As FullTextSearchResultsRef, _
        ByVal rintPageNumber As Integer, _
        ByVal rzReadPermittedBucketsAndItemTypes As ReadPermittedBucketsAndItemTypes)

        Results = riResults
        PageNumber = rintPageNumber
        ReadPermittedBucketsAndItemTypes = rzReadPermittedBucketsAndItemTypes

    End Sub

    Public Overrides Function DBAccessRequired() As ServerRequest.DBAccessLevel
        Return DBAccessLevel.Read
    End Function

End Class
