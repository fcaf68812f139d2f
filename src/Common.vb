' The shared types that the requests carry, written from their callers: no member of theirs is
' called here, so they declare none.
Namespace Global.ZalvaRen.Cimera.Common

    Public Interface INewRemoteFile
    End Interface

    Public Interface IReadOnlyRemoteFile
    End Interface

    <Serializable()>
    Public Class FullTextSearchResultsRef
    End Class

    <Serializable()>
    Public Class ReadPermittedBucketsAndItemTypes
    End Class

    <Serializable()>
    Public Class IndexQueryPage
    End Class

End Namespace
