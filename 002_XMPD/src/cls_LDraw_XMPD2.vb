''' <summary>
''' An XMPD file: the MPD files it bundles.
''' </summary>
Public Class cls_LDraw_XMPD2
    Public Property FileName As String = ""
    Public Property MPDs As New cls_LDraw_MPDs
End Class
