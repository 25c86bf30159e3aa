    ' Holds one part number and its description as a simple mutable pair. Both fields start as
    ' empty strings, so reading either property before it is set returns "" rather than Nothing.
    Partial Public Class cls_LDraw_PartslstEntry
        Private strPartnumber As String = ""
        Private strPartDescription As String = ""

        Public Property PartNumber() As String
            Get
                Return (strPartnumber)
            End Get
            Set(value As String)
                strPartnumber = value
            End Set
        End Property

        Public Property PartDescription() As String
            Get
                Return (strPartDescription)
            End Get
            Set(value As String)
                strPartDescription = value
            End Set
        End Property
    End Class
