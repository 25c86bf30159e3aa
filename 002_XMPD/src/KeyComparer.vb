''' <summary>
''' Compares two objects by their Name, ignoring case
''' </summary>
''' <remarks></remarks>
Public Class KeyComparer
	Implements IComparer
	#Region " IComparer Members"
	''' <summary>
	''' Both arguments must expose a Name member, read through late binding; lowercasing makes
	''' the order case-insensitive.
	''' </summary>
	Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
		Dim xx As String = LCase(x.Name)
		Dim yy As String = LCase(y.Name)

		Return xx.CompareTo(yy)
	End Function

	#End Region
End Class
