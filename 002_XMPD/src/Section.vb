''' <summary>
'''       Class who contains enry for sections
'''       Our sections are the same as the meta "File" gave us
'''       so there are the datatypes derived from the "Filename"
'''       and the "content of file" the "part number".
''' </summary>
''' <remarks></remarks>
Public Class Section
	Inherits ArrayList
	''' <summary>
	'''       Is the section commented in the metafile.
	''' </summary>
	''' <remarks></remarks>
	Public IsCommented As Boolean

	''' <summary>
	'''       Name of that section
	''' </summary>
	''' <remarks></remarks>
	Public Name As String

	''' <summary>
	'''       Create a Section with name and status of commented
	''' </summary>
	''' <param name="SectionName">Name of the Section</param>
	''' <param name="SectionIsCommented">Boolean to Expecting Values:TRUE FALSE </param>
	''' <remarks></remarks>
	Public Sub New(ByVal SectionName As String, Optional ByVal SectionIsCommented As Boolean = False)
		Name = SectionName
		IsCommented = SectionIsCommented
	End Sub

	''' <summary>
	'''       Check if Section and Name is equal
	''' </summary>
	''' <param name="obj">a section to compare</param>
	''' <returns>Boolean</returns>
	''' <remarks></remarks>
	Public Overrides Function Equals(ByVal obj As Object) As Boolean
		' The exact type must match, so an instance of a derived class never equals a Section.
		If (obj Is Nothing) OrElse _
		   (Not Me.GetType Is obj.GetType) Then
			Return False
		End If

		Dim s As Section = CType(obj, Section)

		' The list items are not compared. Sections with the same Name and comment state are
		' equal whatever they hold. Name is compared case-sensitively here.
		Return (Name = s.Name) And _
		   (IsCommented = s.IsCommented)
	End Function

	''' <summary>
	'''       Gets the Hash
	''' </summary>
	''' <returns>Hash as Integer</returns>
	''' <remarks></remarks>
	Public Overrides Function GetHashCode() As Integer
		' Hashing only Name keeps equal sections on equal hashes. Name must not be Nothing.
		Return Name.GetHashCode
	End Function
End Class
