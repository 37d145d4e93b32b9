''' <summary>
''' Two read-only contracts: IElementSystem gives a part's names, description and document text and
''' is inherited by IFireModel; ILog reports errors and the last action.
''' </summary>
Public Interface IElementSystem
    ReadOnly Property Name() As String
    ReadOnly Property FullName() As String
    ReadOnly Property Description() As String
    ReadOnly Property Document() As String
End Interface

Public Interface ILog
    ReadOnly Property ErrorCode() As Int32
    ReadOnly Property ErrorMessage() As String
    ReadOnly Property IsError() As Boolean
    ReadOnly Property LastAction() As String
End Interface
