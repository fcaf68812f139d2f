''' <summary>
''' Serializable request that names one maintenance action on an extract database and the table
''' prefix it applies to. The constructor sets only the prefix and the action, and TextDescription
''' turns the action into a display label.
''' </summary>
<Serializable()> _
Public Class ServerRequest_ExtractDatabaseMaintenance
    Inherits ServerRequest

    Public TablePrefix As String
    ''' <summary>
    ''' Not set by the constructor, so it stays Nothing until a caller assigns it.
    ''' </summary>
    Public LogData As String
    Public eExtractDBAction As eExtractDataBaseAction
    ''' <summary>
    ''' Also left Nothing by the constructor until assigned.
    ''' </summary>
    Public ExtractDBSchema As String

    Enum eExtractDataBaseAction
        DropAllExtractTables
        CreateExtractDB
        GetSchemaFromExtractDatabase
        ApplyUpdates
        GetLogData
        GetSchemaFromMetaData
    End Enum

    Public Sub New(ByVal rstrTablePrefix As String, ByVal reExtractDBAction As ServerRequest_ExtractDatabaseMaintenance.eExtractDataBaseAction)
        TablePrefix = rstrTablePrefix
        eExtractDBAction = reExtractDBAction
    End Sub

    Public Function TextDescription() As String
        ' Each of the six enum members has a label; an integer cast outside 0 to 5, such as 6,
        ' reaches Case Else and throws.
        Select Case eExtractDBAction
            Case eExtractDataBaseAction.CreateExtractDB
                Return "Create"
            Case eExtractDataBaseAction.DropAllExtractTables
                Return "Drop Tables"
            Case eExtractDataBaseAction.GetSchemaFromExtractDatabase
                Return "Extract Database Schema Request"
            Case eExtractDataBaseAction.ApplyUpdates
                Return "Apply Updates"
            Case eExtractDataBaseAction.GetLogData
                Return "Get Log Data"
            Case eExtractDataBaseAction.GetSchemaFromMetaData
                Return "Get Schema From Metadata"
            Case Else
                Throw New Exception("eExtractDBAction does not hold an expected value")
        End Select

    End Function

    Public Overrides Function DBAccessRequired() As DBAccessLevel
        ' The result is the same for every action, ApplyUpdates included.
        Return DBAccessLevel.None
    End Function
End Class
