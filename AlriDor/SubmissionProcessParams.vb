''' <summary>
''' Flags whether an operation is an add, edit or delete, plus a count of added files.
''' </summary>
<Serializable()>
Public Class SubmissionProcessParams

    Public Property IsAddOperation As Boolean = False
    Public Property IsEditOperation As Boolean = False
    Public Property IsDeleteOperation As Boolean = False
    Public Property FilesAddedCount As Integer = 0

End Class
