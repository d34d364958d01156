' Builds a new name for the loaded VPK file or folder from a template and renames it on disk.
' Preview fills the %NAME%, %ID%, %REGION%, %APPVER% and %DUMPER% tokens from shared module state,
' removes empty brackets, applies the user's character rules through trimSPCharacters, then the
' chosen letter case, and writes the result to TextBoxNewName. Every setting change calls Preview
' again. Load restores layouts, rules and saved profiles from the shared m_ settings, and
' FormClosing writes them back with the profiles joined by '|'. Renaming updates VPKFile or
' VPKFolder (for a folder, also the keys of searchfolders.Files) and logs to LogsBuilder.
Imports System.Text.RegularExpressions

Public Class RenamerForm

    ''' <summary>
    ''' Each row is a comma-separated record: region code, video standard, region number, R-number,
    ''' Region-number and a longer region code. The padding spaces are why every field is trimmed
    ''' when read. getRegionLayout matches the first field, picks the column by layout index, and
    ''' takes the first row that matches.
    ''' </summary>
    Private listOfRegions As ArrayList = New ArrayList From {"US, NTSC-U , 1, R1, Region1, USA",
                                                             "EU, PAL    , 2, R2, Region2, EUR",
                                                             "JP, NTSC-J , 2, R2, Region2, JPN",
                                                             "AS, NTSC   , 3, R3, Region3, ASIA",
                                                             "KO, NTSC   , 3, R3, Region3, KOR"}

    Private Sub Renamer_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Reduce flickering effect.
        Me.ResizeRedraw = True
        Me.AutoScaleMode = AutoScaleMode.Font

        Me.Icon = ImageToIcon(My.Resources.rename, 0, 0)

#Region "Restore Old Values"
        'Restore Data
        If ComboBoxRegionLayout.Items.Contains(m_regionlayout) Then
            ComboBoxRegionLayout.Text = m_regionlayout
        Else
            ComboBoxRegionLayout.SelectedIndex = 6
        End If
        If ComboBoxGameIDLayout.Items.Contains(m_gameidlayout) Then
            ComboBoxGameIDLayout.Text = m_gameidlayout
        Else
            ComboBoxGameIDLayout.SelectedIndex = 0
        End If
        If ComboBoxCase.Items.Contains(m_outputcase) Then
            ComboBoxCase.Text = m_outputcase
        Else
            ComboBoxCase.SelectedIndex = 0
        End If

        TextBoxSPCharacters.Text = m_replacespchr
        ComboBoxFormatProfile.Items.Clear()

        ' Profiles are persisted as one '|'-joined string (see FormClosing); empty pieces, such as
        ' those from an empty saved string, are skipped.
        For Each pr As String In m_profiles.Split("|") : If pr <> "" Then ComboBoxFormatProfile.Items.Add(pr)
        Next
        If ComboBoxFormatProfile.Items.Contains(m_selectedprofile) Then
            ComboBoxFormatProfile.Text = m_selectedprofile
        ElseIf ComboBoxFormatProfile.Items.Count > 0 Then
            ComboBoxFormatProfile.SelectedIndex = 0
        End If

#End Region

        ' In file mode the current name is the file name; otherwise it is the last segment of the
        ' folder path.
        If LoadVPKMode = LOADMODE.File Then
            TextBoxCurrentName.Text = IO.Path.GetFileName(VPKFile)
        Else
            TextBoxCurrentName.Text = IO.Path.GetFileName(VPKFolder)
        End If

        If IO.File.Exists(VPKFile) OrElse IO.Directory.Exists(VPKFolder) Then

        End If
    End Sub

    Private Sub RenamerForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Saves the current choices back to the shared settings so the next Load restores them.
        m_regionlayout = ComboBoxRegionLayout.Text
        m_gameidlayout = ComboBoxGameIDLayout.Text
        m_outputcase = ComboBoxCase.Text

        m_replacespchr = TextBoxSPCharacters.Text

        Dim intCount As Integer
        Dim savesbuilder As New Text.StringBuilder
        ' intCount puts '|' only between items, so profiles A, B and C are saved as "A|B|C".
        For Each savestring As Object In ComboBoxFormatProfile.Items
            If intCount = 0 Then
                savesbuilder.Append(savestring)
            Else
                savesbuilder.Append("|").Append(savestring)
            End If
            intCount += 1
        Next
        m_profiles = savesbuilder.ToString()
        ' The selected text is saved even when it was typed and never added, but Load restores it
        ' only if it is among the saved items.
        m_selectedprofile = ComboBoxFormatProfile.Text

    End Sub

    Private Sub RenamerForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Load's assignments already trigger Preview through the change handlers, but some of
        ' those calls run before every setting is restored; this call makes the shown name reflect
        ' all of them.
        Preview()
    End Sub

    ''' <summary>
    ''' TextChanged covers a template typed by hand; the SelectedIndexChanged handler below covers
    ''' one picked from the list.
    ''' </summary>
    Private Sub ComboBoxFormatProfile_TextChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFormatProfile.TextChanged
        Preview()
    End Sub

    Private Sub ComboBoxFormatProfile_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFormatProfile.SelectedIndexChanged
        Preview()
    End Sub

    Private Sub ComboBoxRegionLayout_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxRegionLayout.SelectedIndexChanged
        Preview()
    End Sub

    Private Sub ComboBoxGameIDLayout_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxGameIDLayout.SelectedIndexChanged
        Preview()
    End Sub

    Private Sub ComboBoxCase_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxCase.SelectedIndexChanged
        Preview()
    End Sub

    Private Sub TextBoxSPCharacters_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxSPCharacters.TextChanged
        Preview()
    End Sub

    Private Sub Preview()
        Dim templ As String = ComboBoxFormatProfile.Text

        ' An empty string equals Nothing in VB, so this exits for an empty template and leaves the
        ' previous preview text in place.
        If templ = Nothing AndAlso templ.Length < 1 Then
            Exit Sub
        End If

        ' Null characters are stripped from the name. m_region supplies the ID and also, through
        ' GetRegion, the region code that getRegionLayout looks up.
        templ = Replace(templ, "%NAME%", m_name.Replace(vbNullChar, ""))
        templ = Replace(templ, "%ID%", getIDLayout(m_region))
        templ = Replace(templ, "%REGION%", getRegionLayout(GetRegion(m_region)))
        templ = Replace(templ, "%APPVER%", m_appver)
        templ = Replace(templ, "%DUMPER%", m_dumpvershort)

        ' Tokens that resolve to nothing leave empty brackets behind; for example, a blank
        ' %DUMPER% turns "[%DUMPER%]" into "[]", which is removed here. Each pass merges one level
        ' of double spaces, and the regex at the end of trimSPCharacters collapses any whitespace
        ' run that remains.
        templ = templ.Replace("[]", "").Replace("  ", " ").Trim()
        templ = templ.Replace("()", "").Replace("  ", " ").Trim()
        templ = templ.Replace("{}", "").Replace("  ", " ").Trim()
        ' Stray percent signs are dropped, so an unknown token such as %FOO% is left as FOO.
        templ = templ.Replace("%", "").Replace("  ", " ").Trim()

        ' The rules run after the tokens are filled, so reserved characters that come from the
        ' game name are caught. They run before the extension is added, so ".vpk" is never changed
        ' by them.
        templ = trimSPCharacters(templ, TextBoxSPCharacters.Text)

        If LoadVPKMode = LOADMODE.File Then
            templ = templ & SetOutputCases(".vpk")
        End If

        ' The chosen case is applied to the whole name, and SetOutputCases has already cased the
        ' extension the same way. With no case selected (index -1), the new-name box keeps its
        ' previous text.
        Select Case ComboBoxCase.SelectedIndex
            Case 0
                TextBoxNewName.Text = templ
            Case 1
                TextBoxNewName.Text = templ.ToUpper()
            Case 2
                TextBoxNewName.Text = templ.ToLower()
        End Select

    End Sub

    ''' <summary>
    ''' Returns the column of the listOfRegions row whose first field equals str, chosen by the
    ''' region layout index. For example, "EU" with index 5 gives "PAL", and with index 3 gives
    ''' "REGION2". An unknown code or an unhandled index gives an empty string, which Preview's
    ''' bracket and space cleanup absorbs.
    ''' </summary>
    Public Function getRegionLayout(ByVal str As String) As String
        '::::::::::::::::::::::::::::::::::::::: MAKE STRING AS Region
        Dim result As String = ""
        Select Case ComboBoxRegionLayout.SelectedIndex
            Case 0 '#
                For Each lay As String In listOfRegions
                    If str = lay.Split(",")(0).Trim() Then
                        result = lay.Split(",")(2).Trim()
                        Exit For
                    End If
                Next
            Case 1 'R1
                For Each lay As String In listOfRegions
                    If str = lay.Split(",")(0).Trim() Then
                        result = lay.Split(",")(3).Trim()
                        Exit For
                    End If
                Next
            Case 2 'Region 1
                For Each lay As String In listOfRegions
                    If str = lay.Split(",")(0).Trim() Then
                        result = lay.Split(",")(4).Trim()
                        Exit For
                    End If
                Next
            Case 3 'REGION 1
                For Each lay As String In listOfRegions
                    If str = lay.Split(",")(0).Trim() Then
                        result = lay.Split(",")(4).Trim().ToUpper()
                        Exit For
                    End If
                Next
            Case 4 'US\EU\JP\AS\KO
                For Each lay As String In listOfRegions
                    If str = lay.Split(",")(0).Trim() Then
                        result = lay.Split(",")(0).Trim().ToUpper()
                        Exit For
                    End If
                Next
            Case 5 ' NTSC-U\PAL\NTSC-J
                For Each lay As String In listOfRegions
                    If str = lay.Split(",")(0).Trim() Then
                        result = lay.Split(",")(1).Trim().ToUpper()
                        Exit For
                    End If
                Next
            Case 6 ' USA\EUR\ASIA\KOR\JPN
                For Each lay As String In listOfRegions
                    If str = lay.Split(",")(0).Trim() Then
                        result = lay.Split(",")(5).Trim().ToUpper()
                        Exit For
                    End If
                Next

        End Select
        Return result

    End Function

    ''' <summary>
    ''' Inserts a hyphen after the first four characters, then applies the layout: "ABCD12345"
    ''' becomes "ABCD12345", "ABCD-12345" or "ABCD_12345". str needs at least four characters or
    ''' Substring throws. Layouts 0 and 2 act on every hyphen in the string, not only the inserted
    ''' one.
    ''' </summary>
    Public Function getIDLayout(ByVal str As String) As String
        '::::::::::::::::::::::::::::::::::::::: MAKE STRING AS GAME ID
        str = str.Substring(0, 4) & "-" & str.Substring(4)
        Select Case ComboBoxGameIDLayout.SelectedIndex
            Case 0 'XXXX#####
                Return str.Replace("-", "")
            Case 1 'XXXX-#####
                Return str.Replace("-", "-")
            Case 2 'XXXX_#####
                Return str.Replace("-", "_")
            Case Else
                Return str
        End Select
    End Function

    ''' <summary>
    ''' Cases only the extension that Preview appends, using the same index mapping as Preview's
    ''' final case step; any other index returns the text unchanged.
    ''' </summary>
    Public Function SetOutputCases(ByVal _str As String) As String
        Select Case ComboBoxCase.SelectedIndex
            Case 0 'AS IS
                _str = _str
            Case 1 'UPPER
                _str = _str.ToUpper
            Case 2 'LOWER
                _str = _str.ToLower
        End Select
        Return _str
    End Function

    ''' <summary>
    ''' Applies the rule text from TextBoxSPCharacters: '|'-separated "from&gt;to" pairs, where
    ''' %SPACE% names a space, %NONE% means remove and %SP% stands for every reserved character. A
    ''' rule must be longer than two characters, so "a&gt;" is ignored. Space rules run in a first
    ''' pass and all other rules in a second. With the default "%SP%&gt;%NONE% | %SPACE%&gt;_", the
    ''' name "My Game: Part 2" becomes "My_Game:_Part_2" and then "My_Game_Part_2".
    ''' </summary>
    Public Function trimSPCharacters(ByVal str As String, ByVal replacewith As String)

        ' These are the characters Windows forbids in file names, plus the null character.
        Dim reservedchars() As String = New String() {"\", "/", "|", ":", "*", Chr(34), "<", ">", "?", vbNullChar}
        ' Visual Basic's Replace gives Nothing for an empty text, so an empty name is returned as it is.
        If str = "" Then Return str

        ' Space rules run before reserved characters are replaced, so a reserved character that
        ' later becomes a space is not touched by them; under the default rules "A : B" ends as
        ' "A__B".
        If replacewith.Contains("|") Or replacewith.Contains(">") Then

            For Each rule As String In replacewith.Split("|")

                rule = rule.Trim()

                If rule.Contains(">") Then
                    If rule.Length > 2 Then
                        ' check if user want to remove space between words ( mySpace Name ) -> ( mySpaceName )
                        If rule.Split(">")(0).ToUpper().Trim() = "%SPACE%" Then
                            If rule.Split(">")(1).ToUpper().Trim() = "%NONE%" Then
                                str = Replace(str, " ", "")
                            ElseIf rule.Split(">")(1).ToUpper().Trim() = "%SPACE%" Then
                                str = Replace(str, " ", " ")
                            Else
                                str = Replace(str, " ", rule.Split(">")(1))
                            End If
                        End If
                    End If
                End If

            Next

        End If


        ' Either keyword given alone, with no rule syntax, turns every reserved character into a
        ' space.
        If replacewith.ToUpper().Trim() = "%NONE%" Or replacewith.ToUpper().Trim() = "%SPACE%" Then

            For Each reservedchar As String In reservedchars
                str = str.Replace(reservedchar, " ")
            Next
        Else

            If replacewith.Contains("|") Or replacewith.Contains(">") Then

                For Each strs As String In replacewith.Split("|")

                    strs = strs.Trim()
                    If strs.Contains(">") Then
                        If strs.Length > 2 Then

                            ' else replace every character we want with the other that after the ">"
                            'U>XXXX|E>XXXX|J>XXXX replace to XXXX
                            If strs.Split(">")(0).ToUpper().Trim() = "%SP%" Then
                                ' Only the text after '>' is used, with the keywords mapped, so
                                ' "%SP%>-" turns each reserved character into a hyphen.
                                Dim newChar As String = strs.Split(">")(1)
                                newChar = Replace(newChar, "%NONE%", "")
                                newChar = Replace(newChar, "%SPACE%", " ")

                                For Each txt As String In reservedchars
                                    str = str.Replace(txt, newChar)
                                Next

                            Else
                                ' Any other rule replaces its literal left side. When called from
                                ' Preview, a %SPACE% rule also reaches this branch but matches
                                ' nothing, because Preview has already removed every '%' from str.
                                If strs.Split(">")(1).ToUpper().Trim() = "%NONE%" Then
                                    str = Replace(str, strs.Split(">")(0), "")
                                ElseIf strs.Split(">")(1).ToUpper().Trim() = "%SPACE%" Then
                                    str = Replace(str, strs.Split(">")(0), " ")
                                Else
                                    str = Replace(str, strs.Split(">")(0), strs.Split(">")(1))

                                    ' If the replacement itself holds a reserved character, every
                                    ' occurrence of that replacement is removed again, so "a>b/c"
                                    ' cannot put "/" into the name.
                                    For Each reservedchar As String In reservedchars
                                        If strs.Split(">")(1).Trim().Contains(reservedchar) Then
                                            str = Replace(str, strs.Split(">")(1), "")
                                        End If
                                    Next

                                End If
                            End If
                        End If
                    End If
                Next

            Else
                ' not have | and > in it then replace every special character with the string
                If replacewith.Trim() <> "" Then
                    ' Plain text with no rule syntax replaces each reserved character, so "-"
                    ' turns "A:B" into "A-B"; blank text leaves them in place.
                    For Each word As String In reservedchars
                        str = str.Replace(word, replacewith)
                    Next
                End If
            End If

        End If

        ' Collapses every whitespace run, including runs made by the replacements, into one space.
        Return Regex.Replace(str, "\s+", " ", RegexOptions.IgnoreCase)
    End Function

    Private Sub ButtonRename_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRename.Click
        Try

            ' Nothing happens for an empty name. On success the form closes; on failure it stays
            ' open, and the error is shown and logged.
            If TextBoxNewName.Text <> "" AndAlso TextBoxNewName.Text.Length > 0 Then

                If LoadVPKMode = LOADMODE.File Then
                    ' RenameFile takes only the new name, not a path, so the file stays in its
                    ' folder and the full path is rebuilt below.
                    My.Computer.FileSystem.RenameFile(VPKFile, TextBoxNewName.Text)
                    ' GetDirectoryName of a file in a root folder already ends with a separator.
                    ' "C:\" plus "\" plus the name gives "C:\\name", which the next line
                    ' collapses; the first character is kept, so a network path keeps its "\\".
                    VPKFile = IO.Path.GetDirectoryName(VPKFile) & IO.Path.DirectorySeparatorChar & TextBoxNewName.Text
                    VPKFile = VPKFile.Substring(0, 1) & VPKFile.Substring(1).Replace("\\", "\")
                    LogsBuilder.AppendLine("Renamed To:")
                    LogsBuilder.AppendLine(VPKFile).AppendLine()
                Else
                    ' The old path is kept so the file list keys can be rewritten after the
                    ' rename.
                    Dim oldfolder As String = VPKFolder
                    My.Computer.FileSystem.RenameDirectory(VPKFolder, TextBoxNewName.Text)
                    VPKFolder = IO.Path.GetDirectoryName(VPKFolder) & IO.Path.DirectorySeparatorChar & TextBoxNewName.Text
                    VPKFolder = VPKFolder.Substring(0, 1) & VPKFolder.Substring(1).Replace("\\", "\")

                    ' Dictionary keys cannot be changed in place, so a new dictionary is built
                    ' with the old folder path in each key replaced by the new one; for example,
                    ' "D:\Old\a.bin" becomes "D:\New\a.bin". Values carry over unchanged.
                    Dim dicts As New Dictionary(Of String, Long)
                    For Each f As KeyValuePair(Of String, Long) In searchfolders.Files
                        dicts.Add(f.Key.Replace(oldfolder, VPKFolder), f.Value)
                    Next
                    searchfolders.Files = dicts

                    LogsBuilder.AppendLine("Renamed To:")
                    LogsBuilder.AppendLine(VPKFolder).AppendLine()
                End If

                Close()
            End If

        Catch ex As Exception
            LogsBuilder.AppendLine(ex.Message).AppendLine()
            MessageBox.Show(ex.Message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub ButtonAdd_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAdd.Click
        ' Adds the typed template as a profile, skipping empty text and duplicates.
        If ComboBoxFormatProfile.Text <> "" AndAlso Not ComboBoxFormatProfile.Items.Contains(ComboBoxFormatProfile.Text) Then
            ComboBoxFormatProfile.Items.Add(ComboBoxFormatProfile.Text)
        End If
    End Sub

    Private Sub ButtonRemove_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRemove.Click
        If ComboBoxFormatProfile.Text <> "" AndAlso ComboBoxFormatProfile.Items.Contains(ComboBoxFormatProfile.Text) Then
            ComboBoxFormatProfile.Items.Remove(ComboBoxFormatProfile.Text)
        End If
    End Sub

    Private Sub ButtonRestore_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRestore.Click
        ' Resets to the same defaults that Load falls back to; each assignment fires a change
        ' handler, so the preview follows.
        ComboBoxRegionLayout.SelectedIndex = 6
        ComboBoxGameIDLayout.SelectedIndex = 0
        ComboBoxCase.SelectedIndex = 0

        ' The default rules remove reserved characters and turn spaces into underscores.
        TextBoxSPCharacters.Text = "%SP%>%NONE% | %SPACE%>_"
        ComboBoxFormatProfile.Items.Clear()
        ComboBoxFormatProfile.Items.Add("%NAME% %ID% %REGION% %APPVER% [%DUMPER%]")
        ComboBoxFormatProfile.Items.Add("%ID% %REGION% %APPVER% [%DUMPER%]")
        ComboBoxFormatProfile.SelectedIndex = 0

    End Sub

End Class
