Imports XMPD.Localisation

Namespace KeywordEntry
	''' <summary>
	'''      MainWindow for choosing keywords.
	'''      The official keywords are listed, the keywords of the file
	'''      are entered in the keywords box.
	''' </summary>
	''' <remarks></remarks>
	Public Class MainWindow
		Inherits frmKeywordEntry
	End Class

	''' <summary>
	'''     This class is containing the main functions for
	'''     keywordentry.
	''' </summary>
	''' <remarks></remarks>
	Public Class Functions
		''' <summary>
		'''       Creates a Keyword Box to enter, view and change keywords
		'''       Used DefaultResponse as Parameter to show before
		'''       Statusbar is the Sttausbar, which look if we have one or if it is not Windows to show info
		'''       LocalisedKeywords to use the official keywords in the language localised the application
		''' </summary>
		''' <param name="DefaultResponse">Default Response aka The Keywords</param>
		'''<param name="LocalisedKeywords">Use Localised Keywords as Boolean</param>
		'''<param name="Statusbar">ReferenceCall to the Windows ToolStripStatusLabel</param>
		''' <returns>String with Keywords, comma-divided</returns>
		''' <remarks></remarks>
		Public Function KeywordsBox(Optional ByVal DefaultResponse As String = "", Optional ByVal Statusbar As ToolStripStatusLabel = Nothing, Optional ByVal LocalisedKeywords As Boolean = False) As String
			Dim dlg As frmKeywordEntry
			Dim newentry As String

			Dim KeywordLine As TranslationEntry
			Dim showlocalised As Boolean = True

			dlg = New frmKeywordEntry

			If Not IsNothing(Statusbar) Then
				Statusbar.Text = "Loading keywords ... Please wait."
			End If
			Windows.Forms.Cursor.Current = Cursors.WaitCursor
			' DoEvents lets the status text and wait cursor show before the keyword loop runs.
			Application.DoEvents()

			dlg.lbOfficialKeywords.Items.Clear()
			' The flag tells the dialog whether its list holds translated or neutral names.
			dlg.boollocalisedkeywords = LocalisedKeywords

			For Each KeywordLine In Localisation.LDraw_Localisation.gKeywords.Table

				' In non-localised mode control falls through to the neutral add below. In
				' localised mode only the translated name is added, and the neutral add is
				' skipped.
				If Not LocalisedKeywords Then
				Else

					If LocalisedKeywords = showlocalised Then

						dlg.lbOfficialKeywords.Items.Add(Localisation.LDraw_Localisation.GetKeywordsTranslated(KeywordLine.NeutralName))
						Continue For

					Else

						Continue For

					End If

				End If

				dlg.lbOfficialKeywords.Items.Add(KeywordLine.NeutralName)
			Next

			If Not IsNothing(Statusbar) Then
				Statusbar.Text = ""
			End If

			Windows.Forms.Cursor.Current = Cursors.Default
			Application.DoEvents()

			dlg.Text = "Keywords"
			' The count is taken after the loop, one item per table row.
			dlg.lblNumberOfKeywords.Text = dlg.lbOfficialKeywords.Items.Count.ToString & " keywords"
			dlg.txKeywords.Text = DefaultResponse
			' Selecting the defaults lets typing replace them at once.
			dlg.txKeywords.SelectAll()
			dlg.txKeywords.Focus()

			'Show Dialog and wait until it is finished.
			dlg.ShowDialog()

			If dlg.DialogResult = DialogResult.OK Then

				newentry = dlg.txKeywords.Text

				dlg.Dispose()

				Return newentry

			End If

			' Any result other than OK gives "", the same as clearing all keywords.
			dlg.Dispose()
			Return ""

		End Function

	End Class

End Namespace
