''' <summary>
''' Keeps cls_LDraw_MPD objects in a Visual Basic Collection and offers counting, enumeration, key
''' lookup, and access or removal by 1-based position.
''' </summary>
Public Class cls_LDraw_MPDs
Private mvarMPDCollection As New Collection
    
Public ReadOnly Property Count() As Integer
    Get
        Count = mvarMPDCollection.Count
    End Get
End Property

Public Function GetEnumerator() As System.Collections.IEnumerator
    GetEnumerator = mvarMPDCollection.GetEnumerator
End Function

Public Sub Add(ByVal objMPD As cls_LDraw_MPD, Optional ByVal Key As String = vbNullString, Optional ByVal Before As cls_LDraw_MPD = Nothing, Optional ByVal After As cls_LDraw_MPD = Nothing)
    Try
        ' Any exception from Collection.Add, such as a repeated key, is caught and shown in a
        ' message box; the object is then not added and the caller gets no error.
        mvarMPDCollection.Add(objMPD, Key, Before, After)
        
    Catch exc As Exception
	MsgBox("Doublicate Key used!", MsgBoxStyle.Critical, "MPDCenter")
End Try
End Sub

Public Sub Clear()
	mvarMPDCollection.Clear()
End Sub

Public Function Contains(ByVal strKey As String) As Boolean
    Contains = mvarMPDCollection.Contains(strKey)
End Function

Public Sub Remove(ByVal intIndex As Integer)
	' Positions are 1-based, and later items shift down by one.
	mvarMPDCollection.Remove(intIndex)
End Sub

Default Public ReadOnly Property Item(ByVal intZeiger As Integer) As cls_LDraw_MPD
    Get
		' The first item is Item(1), not Item(0).
		Item = CType(mvarMPDCollection.Item(intZeiger), cls_LDraw_MPD)
    End Get
End Property

End Class
