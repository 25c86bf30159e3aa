''' <summary>
''' Compares two sections by their Name, ignoring case
''' </summary>
Public Class SectionComparer
	Implements IComparer
#Region " IComparer Members"
	''' <summary>
	'''       Compares to section with lowered Variables
	''' </summary>
	''' <param name="x">Object one to compare</param>
	''' <param name="y">Object two to compare</param>
	''' <returns>Integer as Difference Value</returns>
	''' <remarks></remarks>
	Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
		' This order is case-insensitive, while Equals compares Name case-sensitively. Both
		' items must expose Name through late binding.
		Dim xx As String = LCase(x.Name)
		Dim yy As String = LCase(y.Name)

		Return xx.CompareTo(yy)
	End Function

#End Region
End Class
