Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Windows.Forms

Namespace Unix
Public Module Conversion

#Region "LineEndings"

    ''' <summary>
    ''' Rewrites the file in place with CRLF line endings, going through a temp file in the temp
    ''' folder.
    ''' </summary>
    Sub LDraw_UNIX2DOS(ByVal strFileName As String)
        '************************************************************
        'Purpose:   Converts a unix text file to dos encoding
        '
        'Inputs:    strFileName    Path to convert
        '
        'Outputs:   Nothing.
        '
        'Notes:     This may not work under NT with files that are
        '           opened by applications - records are not locked so
        '           deletes of open files may damage the application
        '************************************************************
        '
        Dim strFileContent As String = ""
        Dim line As String
        Dim lines() As String
        Dim Content As String = ""
        Dim seplines2(0) As String
        Dim TempFilePath As String
        'Define which characters we look for.
        seplines2(0) = ControlChars.CrLf

        'Find the temp path
        TempFilePath = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "~tmpXMPD.dat")

        'Delete a file with the temp name we want to use if it exists
        If File.Exists(TempFilePath) Then
            ' The temp name is fixed, so a leftover file from an earlier run is removed first.
            File.Delete(TempFilePath)
        End If

        'Read the input file
        Try
            ' Read as Latin-1, one character a byte, so every byte above 127 is written back unchanged.
            strFileContent = IO.File.ReadAllText(strFileName, Encoding.GetEncoding(28591))
            ' Splitting on CRLF first keeps existing CRLF pairs from being doubled by the
            ' replacements below.
            lines = strFileContent.Split(seplines2, StringSplitOptions.None)
            For Each line In lines
                If line.Contains(ControlChars.Cr) Then
                    ' A piece may mix lone CRs and lone LFs; each of them ends a line.
                    Content = Content + ForceCRLFLineEndings(line) + ControlChars.CrLf
                ElseIf line.Contains(ControlChars.Lf) Then
                    Content = Content + line.Replace(ControlChars.Lf, ControlChars.CrLf) + ControlChars.CrLf
                Else
                    ' Every piece gets CRLF appended, e.g. "a" & Lf & "b" becomes "a" & CrLf & "b"
                    ' & CrLf.
                    Content = Content + line + ControlChars.CrLf
                End If

            Next
            ' A file that already ends with a line break keeps just that one.
            If strFileContent.EndsWith(ControlChars.Lf) Or strFileContent.EndsWith(ControlChars.Cr) Then
                Content = Content.Substring(0, Content.Length - 2)
            End If
        Catch ex As Exception
            MessageBox.Show("Error UNIX2DOS reading. " & ex.Message, "Error in LDraw_UNIX2DOS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' On a read failure the original file is left untouched.
            Exit Sub
        End Try

        'create a temp file with the dos line endings
        Try
            ' The original is overwritten only after the whole content has been written to the
            ' temp file.
            FileIO.FileSystem.WriteAllText(TempFilePath, Content, False, Encoding.GetEncoding(28591))

            'Copy the tempfile to the original path and name
            File.Copy(TempFilePath, strFileName, True)

            'Delete the temp file
            File.Delete(TempFilePath)
        Catch ex As Exception
            MessageBox.Show("Error UNIX2DOS writing. " & ex.Message)
        End Try


    End Sub

    Public Function LDraw_IsUnixLineEnd(Optional ByVal strFileName As String = "", Optional ByVal strFileContent As String = "") As Boolean
        '************************************************************
        'Purpose:   Determines if the end of the file is made of a CR
        '           or a LF only.
        'Inputs:    strFileName    Path and Name of file to test
        '           strFileContent  Content of the file to test as String
        'Outputs:   Returns True if it is Unix line end.
        '
        'Notes:     may not work under NT with files that are
        '           opened by applications - records are not locked so
        '           deletes of open files may damage the application
        '************************************************************

        Dim strRegEx As String
        Dim strContent As String

        strRegEx = "\x0D\x0A$"
        On Error GoTo DB_ERR

        ' With neither argument given, the function returns False.
        If strFileName.Length = 0 And strFileContent.Length = 0 Then
            'Do Nothing
            Exit Function
        End If

        ' A file name takes precedence; strFileContent is ignored when both are given.
        If strFileName.Length > 0 Then
            strContent = File.ReadAllText(strFileName)
            If Regex.IsMatch(strContent, strRegEx, RegexOptions.Multiline) Then
                Return False
            Else
                Return True
            End If
        End If

        If strFileContent.Length > 0 Then
            strContent = strFileContent
            If Regex.IsMatch(strContent, strRegEx, RegexOptions.Multiline) Then
                Return False
            Else
                Return True
            End If
        End If

        On Error GoTo 0
        Exit Function

DB_ERR:
        ' Any error shows a message and returns False.
        MessageBox.Show("Error " & Err.Number & " (" & Err.Description & ") in procedure IsUnixLineEnd of Modul modUNIX")
        Exit Function

    End Function

    Public Function ForceCRLFLineEndings(content As String) As String
        ' Order matters: collapsing CRLF to LF first stops existing pairs from becoming CR CR LF.
        ' E.g. "a" & CrLf & "b" & Cr & "c" gives "a" & CrLf & "b" & CrLf & "c".
        Return content.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
    End Function

    Public Function ForceLFLineEndings(content As String) As String
        Return content.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
    End Function

    Public Function ForceCRLineEndings(content As String) As String
        ' CRLF must be replaced first, otherwise each pair would turn into two CRs.
        Return content.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
    End Function


    ''' <summary>
    ''' Inserts a CR before any LF not already preceded by one. Consecutive CRs collapse to one, and
    ''' a lone CR with no following LF stays lone. E.g. "a" &amp; Lf &amp; "b" &amp; Cr &amp; Cr
    ''' &amp; Lf gives "a" &amp; CrLf &amp; "b" &amp; CrLf. The argument is only read, not changed.
    ''' </summary>
    Public Function convertUNIXtoDOS(ByRef UNIXstring As String) As String
        '************************************************************
        'Purpose:   Converts a UNIX String to DOS
        '               that is to add the 0A chars at 0D chars
        '               if one of them is missing.
        'Inputs:    UNIXstring as String
        '
        'Outputs:   the modidied UNIX String

        Const LfString As String = ControlChars.Lf
        Const CrString As String = ControlChars.Cr
        Dim zeichen As String
        Dim tmpString As String = ""
        Dim CrFound As Boolean = False
        Dim j As Integer

        Try
            For j = 0 To UNIXstring.Length - 1
                zeichen = UNIXstring.Substring(j, 1)
                Select Case zeichen
                    'Cr
                    Case CrString
                        ' A CR directly after another CR is dropped.
                        If CrFound = True Then
                            Continue For
                        Else
                            CrFound = True
                            tmpString = tmpString & UNIXstring.Substring(j, 1)
                        End If
                    Case LfString
                        If CrFound = True Then
                            CrFound = False
                            tmpString = tmpString & UNIXstring.Substring(j, 1)
                        Else
                            CrFound = False
                            tmpString = tmpString & CrString & UNIXstring.Substring(j, 1)
                        End If
                    Case Else
                        CrFound = False
                        tmpString = tmpString & UNIXstring.Substring(j, 1)
                End Select
            Next j

            Return tmpString

        Catch ex As Exception
            MessageBox.Show("Error in procedure convertUNIXtoDOS of Modul modUNIX" & ControlChars.CrLf & ex.Message)
            ' Any failure yields an empty string.
            Return ""
        End Try

    End Function

#End Region


End Module
End Namespace
