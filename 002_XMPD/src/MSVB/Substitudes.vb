Namespace MSVB
	''' <summary>
	''' This Module is a Substitude for the constants in Microsoft.VisualBasic.
	''' </summary>
	''' <remarks></remarks>
	Public Module modConst
		''' <summary>
		'''       content of lf
		''' </summary>
		''' <remarks></remarks>
		Public Const Lf As String = Chr(10)

		''' <summary>
		'''       Content of Cr as String
		''' </summary>
		''' <remarks></remarks>
		Public Const Cr As String = Chr(13)

		''' <summary>
		'''       Content of crlf as String
		''' </summary>
		''' <remarks></remarks>
		Public Const CrLf As String = Chr(13) & Chr(10)

		''' <summary>
		'''       Content of Tab as String
		''' </summary>
		''' <remarks></remarks>
		Public Const Tab As String = Chr(9)

		''' <summary>
		'''       Content of Null as String
		''' </summary>
		''' <remarks></remarks>
		Public Const NullChar As String = Chr(0)

		''' <summary>
		'''       Content of Newline as String
		''' </summary>
		''' <remarks></remarks>
		Public Const NewLine As String = Chr(13) & Chr(10)

		''' <summary>
		'''       Content of Back
		''' </summary>
		''' <remarks></remarks>
		Public Const Back As String = Chr(8)
	End Module

	''' <summary>
	'''    This class is containing substitudes for functions used but missing inside Microsoft.VisualBasic
	''' </summary>
	''' <remarks></remarks>
	Public Class Substitudes
		''' <summary>
		''' File.Move throws if the target already exists or the source is missing.
		''' </summary>
		Public Shared Sub Rename(ByVal source As String, ByVal target As String)
			System.IO.File.Move(source, target)
		End Sub

		Public Shared Function ChrW(ByVal value As Integer) As String
			' Values outside 0 to 65535 throw an OverflowException from Convert.ToChar.
			Return Convert.ToChar(value).ToString
		End Function
		''' <summary>
		'''Function to check if value is a valid Date
		''' </summary>
		''' <param name="value">String to check</param>
		''' <returns>Boolean</returns>
		''' <remarks></remarks>
		Public Shared Function IsDate(ByVal value As String) As Boolean
			' Every failure, including Nothing, is caught and reported as False. The current
			' culture decides which strings count as dates.
			Try
				System.DateTime.Parse(value)
				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function
		''' <summary>
		'''       Make String Uppercase
		''' </summary>
		''' <param name="value">String to uppercase</param>
		''' <returns>uppercased string</returns>
		''' <remarks></remarks>
		Public Shared Function UCase(ByVal value As String) As String
			' The value must not be Nothing. Uppercasing follows the current culture.
			Return value.ToUpper
		End Function
		''' <summary>
		'''       Function to get Upper Bounds
		''' </summary>
		''' <param name="Array">Array to check for upper bounds</param>
		''' <returns>Integer with upper bounds</returns>
		''' <remarks></remarks>
		Public Shared Function UBounds(ByVal Array() As String) As Integer
			' An empty array gives -1.
			Return Array.Length - 1
		End Function
		''' <summary>
		'''       Function to check if value is equal to something or nothing
		''' </summary>
		''' <param name="value">Variabel to check</param>
		''' <returns>Boolean</returns>
		''' <remarks></remarks>
		Public Shared Function IsNothing(ByVal value As Object) As Boolean
			If (value Is Nothing) Then
				Return True
			End If

			Return False
		End Function
		''' <summary>
		'''       Function to get the left part of string
		''' </summary>
		''' <param name="value">String with value</param>
		''' <param name="length">length of the return string</param>
		''' <returns>String with number of length from beginning or first part.</returns>
		''' <remarks></remarks>
		Public Shared Function Left(ByVal value As String, ByVal length As Integer) _
		As String
			'Check to make sure the string isn't shorter than the length argument.
			'If it is, return the full string.
			If (value.Length <= length) Then
				' A length equal to or above the string length returns the whole string. A
				' negative length reaches Substring, which throws.
				Return value
			Else
				Return value.Substring(0, length)
			End If
		End Function
		''' <exclude/>
		''' <summary>
		'''       Function to get the right part of string
		''' </summary>
		''' <param name="str">String with value</param>
		''' <param name="length">length of the return string</param>
		''' <returns>String with number of length from end or last part.</returns>
		''' <remarks></remarks>
		Public Shared Function Right(ByVal str As String, ByVal length As Integer) As String
			If str.Length < length Then Return str
			Return str.Substring(str.Length - length)
		End Function
		''' <summary>
		'''       Function to check for string if string is a numeric Variable
		''' </summary>
		''' <param name="value">Value as String to Check</param>
		''' <returns>Boolean</returns>
		''' <remarks></remarks>
		Public Shared Function IsNumeric(ByVal value As String) As Boolean
			Try
				Dim ds As Double
                ' With the invariant culture, "." is the decimal separator and "," a group
                ' separator on any locale, so "1,234.5" counts as numeric.
                Return Double.TryParse(Convert.ToString(value), System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.InvariantInfo, ds)
			Catch ex As Exception
				' After the message the function falls through and returns the default False.
				MessageBox.Show("Error in IsNumeric" & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End Try
		End Function
		''' <summary>
		'''       Function to get double out from string to get first part as integer
		''' </summary>
		''' <param name="value">String to check for integer</param>
		''' <returns>Double</returns>
		''' <remarks></remarks>
		Public Shared Function GetNumberFromFrontOfString(ByVal value As String) As Double
			Dim NumericString As String = ""
			Dim NumberFound As Boolean = False
			Dim ds As Double
			' A Nothing value throws here, before the Try.
			Dim str As String = value.Trim

			Try

				' Takes digits and dots from the start and stops at the first other character,
				' e.g. "12.5mm" gives 12.5. A leading "-" stops at once, so "-5" gives 0.
				For idx As Integer = 1 To str.Length

					Select Case str.Substring(idx - 1, 1)
						Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "."
							NumericString &= str.Substring(idx - 1, 1)
						Case Else
							NumberFound = True

					End Select

					If NumberFound Then
						Exit For
					End If

				Next

				If NumericString.Trim.Length = 0 Then
					Return 0
				End If

                ' Several dots collect fine but fail to parse, so "1.2.3" gives 0.
                If Double.TryParse(NumericString, System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.InvariantInfo, ds) Then

					Return ds

				Else

					Return 0

				End If

			Catch ex As Exception

				' After the message the function falls through and returns 0.
				MessageBox.Show("Error in GetNumberFromFrontOfString in Modul modConst.vb" & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

			End Try

		End Function

	End Class

End Namespace
