Namespace HistoryEntry
	''' <summary>
	'''       MainWindow for entry a history entry.
	'''       The history entry is build like:
	'''       date [autorname] change
	'''       If the author already contains brackets, no brackets are added.
	''' </summary>
	''' <remarks></remarks>
	Public Class MainWindow
		Inherits frmHistoryEntry
	End Class
	''' <summary>
	'''     This class is containing the main functions for
	'''     history entry box.
	''' </summary>
	''' <remarks></remarks>
	Public Class Functions
		''' <summary>
		'''       Creates a History entry Box for manual editing the history.
		'''       A parametre used to edit an history entry the result also will be stored here
		''' </summary>
		''' <param name="Entry">The entry which should be edited</param>
		''' <param name="AuthorUserName">the username to use the there, if Entry is empty</param>
		''' <returns>will give the new, changed entry back if Buttonresult is ok</returns>
		''' <remarks></remarks>
		Public Function HistoryBox(Optional ByVal Entry As String = "", Optional ByVal AuthorUserName As String = "") As String
			Dim i As Integer
			Dim dlg As frmHistoryEntry
			Dim newentry, blockdata, DateOfDrawn, ChangeFromAuthor As String
			Dim strArr() As String
			Dim opendelemiter As String = "[", closedelemiter As String = "]"
			Dim Splitter() As String

			DateOfDrawn = ""
			blockdata = ""
			ChangeFromAuthor = ""
			Splitter = New String() {" "}
			dlg = New frmHistoryEntry
			dlg.strdefAuthorUserName = AuthorUserName

			' An empty entry starts with today's date, the given username and an empty change.
			If Entry.Trim.Length = 0 Then

				DateOfDrawn = Ldraw_Function.LDraw_GetFormatDateCurrent
				blockdata = AuthorUserName
				ChangeFromAuthor = ""

			ElseIf Entry.Contains("]")= True Then

				' "D [A] text" splits into date "D", author "A" and change "text". A "[" must come
				' before the first "]".
				blockdata = Entry.Substring(Entry.IndexOf("[") + 1, Entry.IndexOf("]") - Entry.IndexOf("[") - 1).Trim
				ChangeFromAuthor = Entry.Substring(Entry.IndexOf("]") + 1).Trim
				DateOfDrawn = Entry.Substring(0, Entry.IndexOf("[")).Trim

				opendelemiter = "["
				closedelemiter = "]"

			ElseIf Entry.Contains("}")= True Then

				blockdata = Entry.Substring(Entry.IndexOf("{") + 1, Entry.IndexOf("}") - Entry.IndexOf("{") - 1).Trim
				ChangeFromAuthor = Entry.Substring(Entry.IndexOf("}") + 1).Trim
				DateOfDrawn = Entry.Substring(0, Entry.IndexOf("{")).Trim

				' The brace form is remembered so the same delimiters are written back.
				opendelemiter = "{"
				closedelemiter = "}"

			Else

				' Without delimiters, the first word is the date, the second the author, and the
				' rest is joined by single spaces as the change.
				strArr = Entry.Split(Splitter, StringSplitOptions.RemoveEmptyEntries)

				DateOfDrawn = strArr(0)
				If strArr.Length > 1 Then

					blockdata = strArr(1)

				End If

				For i = 2 To strArr.GetUpperBound(0)

					If ChangeFromAuthor.Length = 0 Then
						ChangeFromAuthor = strArr(i)
					Else
						ChangeFromAuthor &= " " & strArr(i)
					End If
				Next

			End If

			dlg.Text = "History Entry"
			dlg.txChange.Text = ChangeFromAuthor
			dlg.txAuthor.Text = blockdata
			' CDate throws if the date part cannot be read as a date.
			dlg.DateTimePicker1.Value = CDate(DateOfDrawn)

			'Show Dialog and wait until it is finished.
			dlg.ShowDialog()
			If dlg.DialogResult = DialogResult.OK Then


				' An author that already holds an opening bracket or brace is written without
				' added delimiters.
				If dlg.txAuthor.Text.Contains("[") = True Then
					opendelemiter = ""
					closedelemiter = ""
				ElseIf dlg.txAuthor.Text.Contains("{") = True Then
					opendelemiter = ""
					closedelemiter = ""
				End If

				' The picker's value is written in its custom format; its Text is empty under Mono once
				' the dialog has closed.
				newentry = dlg.DateTimePicker1.Value.ToString(dlg.DateTimePicker1.CustomFormat) & " " & opendelemiter & dlg.txAuthor.Text & closedelemiter & " " & dlg.txChange.Text
				dlg.Dispose()

				Return newentry
			End If

			' Any result other than OK gives "", the same as an empty entry.
			dlg.Dispose()
			Return ""

		End Function

	End Class
End Namespace
