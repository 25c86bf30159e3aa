''' <summary>
''' Holds one inventory record: a file-and-color key, a number, file type, reference file and color.
''' </summary>
Public Structure InventoryEntry
    Public FileNameAndColor As String
    Public Number As Integer
    Public FileType As String
    Public ReferenceFile As String
    Public Color As String
End Structure
