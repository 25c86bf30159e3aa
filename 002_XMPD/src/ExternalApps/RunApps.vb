Namespace ExternalApps
	''' <summary>
	'''    This Class is containing the excutable
	'''    programmcommand
	''' </summary>
	''' <remarks></remarks>
	Public Class RunApps

		''' <summary>
		'''       Runs an Extern given Command
		''' </summary>
		''' <param name="RunUnder">At which Operationsystem its running under (native,mono,wine</param>
		''' <param name="Application">Which application to run</param>
		''' <param name="Parameter">Which parameter to use</param>
		''' <remarks></remarks>
		Public Shared Sub ExternalRun( _
		ByVal RunUnder As String, _
		ByVal Application As String, _
		ByVal Parameter As String _
		)
			Dim p As Process = New Process

			' These Nothing checks must come before the Trim calls below.
			If Application Is Nothing Then

				Return

			End If

			If Parameter Is Nothing Then

				Return

			End If

			'Do nothing, if we have nothing to do
			If Application.Trim.Length = 0 Then

				Return

			ElseIf RunUnder.Trim.Length = 0 Then

				Return

			ElseIf Parameter.Trim.Length = 0 Then

				Return

			End If

			Select RunUnder

				' The match is exact and case-sensitive. Any other RunUnder leaves FileName empty,
				' so Start throws and the error message is shown.
				Case "native"

					'Build the filename
					p.StartInfo.FileName = Application

					'Build-worger program with parameters
					p.StartInfo.Arguments = """" & Parameter & """"

				Case "mono"

					p.StartInfo.FileName = "mono"
					p.StartInfo.Arguments = """" & Application & """ """ & Parameter & """"
				Case "wine"

					'Build the filename
					p.StartInfo.FileName = "wine"


					'Build-worger program with parameters
					p.StartInfo.Arguments = """" & Application & """ """ & Parameter & """"

			End Select

			'Try to spawn the program. 

			Try
				' Any start failure is reported as file not found. The process is not waited for.
				p.Start()
			Catch ex As Exception
				MessageBox.Show("File not Found" & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Finally
				' Releases the handle only; the started program keeps running.
				p.Dispose()
			End Try

		End Sub
	End Class
End Namespace
