Imports System.Text.RegularExpressions
Imports System.IO
Imports AppHost


''' <summary>
''' Main window. lstFiles holds the main pass over txtFind, and LST_FPI_Files holds the five FPI
''' passes, one for each TXT_FindFPI box. The FPI passes of TXT_FindFPI and TXT_FindFPI5 use
''' TXT_ReplaceFPI as their replacement; those of the other three boxes only list.
''' </summary>
Public Class FRM_FPE_Tools

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Selects "*.*", the only item the designer adds.
        cboPattern.SelectedIndex = 0
    End Sub

    Private Sub FRM_FPE_Tools_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub


    ''' <summary>
    ''' Runs the main pass and the five FPI passes with no replacement text, so files are only
    ''' listed and the form stays open.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click

        PopulateListBox(lstFiles, txtStartDirectory.Text, cboPattern.Text, txtFind.Text, Nothing)
        PopulateFPIListBox(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI.Text, Nothing)
        PopulateFPIListBox2(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI2.Text, Nothing)
        PopulateFPIListBox3(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI3.Text, Nothing)
        PopulateFPIListBox4(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI4.Text, Nothing)
        PopulateFPIListBox5(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI5.Text, Nothing)

    End Sub

    ''' <summary>
    ''' Replacement goes through PopulateListBox, which then runs the five FPI passes with
    ''' TXT_ReplaceFPI.Text and closes the form.
    ''' </summary>
    Private Sub btnFindAndReplace_Click(sender As Object, e As EventArgs) Handles btnFindAndReplace.Click
        PopulateListBox(lstFiles, txtStartDirectory.Text, cboPattern.Text, txtFind.Text, txtReplaceWith.Text)
    End Sub

    Private Sub btnPickStartDirectory_Click(sender As Object, e As EventArgs) Handles btnPickStartDirectory.Click
        ' Seeds the dialog with the current path so it opens there.
        fbdStartDirectory.SelectedPath = txtStartDirectory.Text
        If fbdStartDirectory.ShowDialog() = DialogResult.OK Then
            txtStartDirectory.Text = fbdStartDirectory.SelectedPath

            ' A successful pick immediately lists the files under the new folder.
            btnFind_Click(sender, e)

            ' Both checkboxes start disabled, so only a folder chosen through the dialog unlocks
            ' the Basic and PBR modes; a typed path alone never does.
            CHK_Basic.Enabled = True
            CHK_PBR.Enabled = True
        End If
    End Sub

    Private Sub lstFiles_KeyUp(sender As Object, e As KeyEventArgs)

    End Sub

    '*************************************************************************************************
    'Note that this procedure will accept file patterns delimited by semicolons.
    '(Passing File pattern as *.* leaves all possible files in the directory structure).  
    'Filenames should be specified in the format indicated by the 
    'comboBox cboPattern, delimited by semicolons.  For each file pattern,
    'all matching files in the starting directory and in all its subdirectories will be
    'returned. A proper call would look like this:
    '
    '             txtStartDirectory.Text, cboPattern.Text, txtFind.text, txtReplaceWith.Text
    '
    '*************************************************************************************************

    Private Sub PopulateListBox(lstFilesArg As ListBox, sDir As String, sFileTypesArg As String, FindString As String, ReplaceArg As String)

        ' Any exception from pattern parsing or the folder walk ends the whole run here. Files
        ' already rewritten stay rewritten, and the message box is the only report.
        Try
            ' Initialize the ListBox and variables.         
            lstFiles.Items.Clear()

            ' Holds the search patterns: "Source (*.vb; *.bas)" becomes {"*.vb", "*.bas"}, while
            ' the designer's "*.*" stays a single pattern.
            Dim sPatterns() As String = GetFilePatterns(sFileTypesArg)

            'Set up file pattern     
            If (FindString.Length < 1) Then
                ' Nothing switches every Fill routine to list-only mode, where files are added
                ' without being read or written. An empty find box therefore lists all files
                ' matching the pattern.
                FindString = Nothing
            End If

            'Process starting directory 
            Dim objDirInfo As DirectoryInfo = New DirectoryInfo(sDir)

            'Call the routine that returns matching files in the starting directory
            'and in its subdirectories - all matches will be placed into List Box lstFiles.
            FillRoot(lstFilesArg, objDirInfo, sPatterns, FindString, ReplaceArg)

            'The number of occurences of FILEPATTERN will be shown in a Msgbox.  If you replace,
            'that number will be the number of occurrences that matched the filepattern while
            'FINDSTRING will be replaced by REPLACEARG.  
            If FindString Is Nothing OrElse ReplaceArg Is Nothing Then
                ' List-only mode: the count covers every listed file, the FPI passes are not run
                ' from here, and the form stays open.
                MsgBox("There are " & lstFilesArg.Items.Count & " total matching files with that file pattern that will have the search string replaced.", vbOKOnly & vbInformation, "Initial Search Results")

            Else
                'Find in FPI lists as well...
                PopulateFPIListBox(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI.Text, TXT_ReplaceFPI.Text)
                ' The &H, &O and &B passes only list: the FPI replacement would corrupt numeric literals.
                PopulateFPIListBox2(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI2.Text, Nothing)
                PopulateFPIListBox3(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI3.Text, Nothing)
                PopulateFPIListBox4(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI4.Text, Nothing)
                PopulateFPIListBox5(LST_FPI_Files, txtStartDirectory.Text, cboPattern.Text, TXT_FindFPI5.Text, TXT_ReplaceFPI.Text)

                '# of total files
                If lstFilesArg.Items.Count = 0 Then
                    MsgBox("There are a total of no more matching files with that file pattern, which means there are no more files that will have the search string replaced and the program will now exit.", vbOKOnly & vbInformation, "No More Search Results")
                    lstFiles.Items.Clear()
                    LST_FPI_Files.Items.Clear()
                    CHK_Basic.Checked = False
                    CHK_PBR.Checked = False
                    Me.Close()
                Else
                    MsgBox("There are a total of " & lstFilesArg.Items.Count & " total matching files with that file pattern that will have the search string replaced.", vbOKOnly & vbInformation, "More Search Results")
                    lstFiles.Items.Clear()
                    LST_FPI_Files.Items.Clear()
                    CHK_Basic.Checked = False
                    CHK_PBR.Checked = False
                    Me.Close()
                End If

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub PopulateFPIListBox(lstFilesArg As ListBox, sDir As String, sFileTypesArg As String, FindString As String, ReplaceArg As String)

        Try
            ' Initialize the ListBox and variables.         
            LST_FPI_Files.Items.Clear()

            Dim sPatterns() As String = GetFilePatterns(sFileTypesArg)

            'Set up file pattern     
            If (FindString.Length < 1) Then
                FindString = Nothing
            End If

            'Process starting directory 
            Dim objDirInfo As DirectoryInfo = New DirectoryInfo(sDir)

            'Call the routine that returns matching files in the starting directory
            'and in its subdirectories - all matches will be placed into List Box LST_FPI_Files.
            FillFPIRoot(lstFilesArg, objDirInfo, sPatterns, FindString, ReplaceArg)
        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Clearing LST_FPI_Files at the start of each pass means that after a sequence of passes the
    ''' list shows only the files of the last one.
    ''' </summary>
    Private Sub PopulateFPIListBox2(lstFilesArg As ListBox, sDir As String, sFileTypesArg As String, FindString As String, ReplaceArg As String)

        Try
            ' Initialize the ListBox and variables.         
            LST_FPI_Files.Items.Clear()

            Dim sPatterns() As String = GetFilePatterns(sFileTypesArg)

            'Set up file pattern     
            If (FindString.Length < 1) Then
                FindString = Nothing
            End If

            'Process starting directory 
            Dim objDirInfo As DirectoryInfo = New DirectoryInfo(sDir)

            'Call the routine that returns matching files in the starting directory
            'and in its subdirectories - all matches will be placed into List Box LST_FPI_Files.
            FillFPIRoot2(lstFilesArg, objDirInfo, sPatterns, FindString, ReplaceArg)
        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub PopulateFPIListBox3(lstFilesArg As ListBox, sDir As String, sFileTypesArg As String, FindString As String, ReplaceArg As String)

        Try
            ' Initialize the ListBox and variables.         
            LST_FPI_Files.Items.Clear()

            Dim sPatterns() As String = GetFilePatterns(sFileTypesArg)

            'Set up file pattern     
            If (FindString.Length < 1) Then
                FindString = Nothing
            End If

            'Process starting directory 
            Dim objDirInfo As DirectoryInfo = New DirectoryInfo(sDir)

            'Call the routine that returns matching files in the starting directory
            'and in its subdirectories - all matches will be placed into List Box LST_FPI_Files.
            FillFPIRoot3(lstFilesArg, objDirInfo, sPatterns, FindString, ReplaceArg)
        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub PopulateFPIListBox4(lstFilesArg As ListBox, sDir As String, sFileTypesArg As String, FindString As String, ReplaceArg As String)

        Try
            ' Initialize the ListBox and variables.         
            LST_FPI_Files.Items.Clear()

            Dim sPatterns() As String = GetFilePatterns(sFileTypesArg)

            'Set up file pattern     
            If (FindString.Length < 1) Then
                FindString = Nothing
            End If

            'Process starting directory 
            Dim objDirInfo As DirectoryInfo = New DirectoryInfo(sDir)

            'Call the routine that returns matching files in the starting directory
            'and in its subdirectories - all matches will be placed into List Box LST_FPI_Files.
            FillFPIRoot4(lstFilesArg, objDirInfo, sPatterns, FindString, ReplaceArg)
        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub PopulateFPIListBox5(lstFilesArg As ListBox, sDir As String, sFileTypesArg As String, FindString As String, ReplaceArg As String)

        Try
            ' Initialize the ListBox and variables.         
            LST_FPI_Files.Items.Clear()

            Dim sPatterns() As String = GetFilePatterns(sFileTypesArg)

            'Set up file pattern     
            If (FindString.Length < 1) Then
                FindString = Nothing
            End If

            'Process starting directory 
            Dim objDirInfo As DirectoryInfo = New DirectoryInfo(sDir)

            'Call the routine that returns matching files in the starting directory
            'and in its subdirectories - all matches will be placed into List Box LST_FPI_Files.
            FillFPIRoot5(lstFilesArg, objDirInfo, sPatterns, FindString, ReplaceArg)
        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    'This version retrieves all subdirectories properly ---------------------------------

    Private Sub FillFPIRoot(lstArg As ListBox, tdi As DirectoryInfo, sPatterns() As String, FindStringArg As String, ReplaceArg As String)

        Dim sPattern As String
        'Traverse the heirarchy using this recursive routine that calls
        'itself ---------------------------------------------    
        For Each sPattern In sPatterns

            For Each File As FileInfo In tdi.GetFiles(sPattern)

                'Here, matching files are added to the list -------------------------------------
                FillListFPICore(lstArg, File, FindStringArg, ReplaceArg)

            Next

        Next

        'This is what does the recursive calls.  
        'Due to recursion, subdirectories of subdirectories will be
        'found as well.
        For Each tdiSub As DirectoryInfo In tdi.GetDirectories()

            FillFPIRoot(lstArg, tdiSub, sPatterns, FindStringArg, ReplaceArg)

        Next

    End Sub

    ''' <summary>
    ''' Same walk as FillFPIRoot; it differs only in routing files to FillListFPICore2. The same
    ''' holds for variants 3 to 5.
    ''' </summary>
    Private Sub FillFPIRoot2(lstArg As ListBox, tdi As DirectoryInfo, sPatterns() As String, FindStringArg As String, ReplaceArg As String)

        Dim sPattern As String

        'Traverse the heirarchy using this recursive routine that calls
        'itself ---------------------------------------------    
        For Each sPattern In sPatterns

            For Each File As FileInfo In tdi.GetFiles(sPattern)

                'Here, matching files are added to the list -------------------------------------
                FillListFPICore2(lstArg, File, FindStringArg, ReplaceArg)

            Next

        Next

        'This is what does the recursive calls.  
        'Due to recursion, subdirectories of subdirectories will be
        'found as well.
        For Each tdiSub As DirectoryInfo In tdi.GetDirectories()

            FillFPIRoot2(lstArg, tdiSub, sPatterns, FindStringArg, ReplaceArg)

        Next

    End Sub

    Private Sub FillFPIRoot3(lstArg As ListBox, tdi As DirectoryInfo, sPatterns() As String, FindStringArg As String, ReplaceArg As String)

        Dim sPattern As String
        'Traverse the heirarchy using this recursive routine that calls
        'itself ---------------------------------------------    
        For Each sPattern In sPatterns

            For Each File As FileInfo In tdi.GetFiles(sPattern)

                'Here, matching files are added to the list -------------------------------------
                FillListFPICore3(lstArg, File, FindStringArg, ReplaceArg)

            Next

        Next

        'This is what does the recursive calls.  
        'Due to recursion, subdirectories of subdirectories will be
        'found as well.
        For Each tdiSub As DirectoryInfo In tdi.GetDirectories()

            FillFPIRoot3(lstArg, tdiSub, sPatterns, FindStringArg, ReplaceArg)

        Next

    End Sub

    Private Sub FillFPIRoot4(lstArg As ListBox, tdi As DirectoryInfo, sPatterns() As String, FindStringArg As String, ReplaceArg As String)

        Dim sPattern As String
        'Traverse the heirarchy using this recursive routine that calls
        'itself ---------------------------------------------    
        For Each sPattern In sPatterns

            For Each File As FileInfo In tdi.GetFiles(sPattern)

                'Here, matching files are added to the list -------------------------------------
                FillListFPICore4(lstArg, File, FindStringArg, ReplaceArg)

            Next

        Next

        'This is what does the recursive calls.  
        'Due to recursion, subdirectories of subdirectories will be
        'found as well.
        For Each tdiSub As DirectoryInfo In tdi.GetDirectories()

            FillFPIRoot4(lstArg, tdiSub, sPatterns, FindStringArg, ReplaceArg)

        Next

    End Sub

    Private Sub FillFPIRoot5(lstArg As ListBox, tdi As DirectoryInfo, sPatterns() As String, FindStringArg As String, ReplaceArg As String)

        Dim sPattern As String
        'Traverse the heirarchy using this recursive routine that calls
        'itself ---------------------------------------------    
        For Each sPattern In sPatterns

            For Each File As FileInfo In tdi.GetFiles(sPattern)

                'Here, matching files are added to the list -------------------------------------
                FillListFPICore5(lstArg, File, FindStringArg, ReplaceArg)

            Next

        Next

        'This is what does the recursive calls.  
        'Due to recursion, subdirectories of subdirectories will be
        'found as well.
        For Each tdiSub As DirectoryInfo In tdi.GetDirectories()

            FillFPIRoot5(lstArg, tdiSub, sPatterns, FindStringArg, ReplaceArg)

        Next

    End Sub

    '*************************************************************************************** 
    'Variant that recurses through all subdirectories of the directory
    '(routine is called inside itself --------------------------------------------------------
    '---------------------------------------------------------------------------------------

    Private Sub FillRoot(lstArg As ListBox, tdi As DirectoryInfo, sPatterns() As String, FindStringArg As String, ReplaceArg As String)

        Dim sPattern As String
        'Traverse the heirarchy using this recursive routine that calls
        'itself ---------------------------------------------    
        For Each sPattern In sPatterns

            ' A file matching more than one pattern, e.g. with "*.vb;*.*", is handled once per
            ' pattern. It is listed twice and, in replace mode, rewritten twice, so a replacement
            ' that contains the find text grows again on the second pass.
            For Each File As FileInfo In tdi.GetFiles(sPattern)

                'Here, matching files are added to the list -------------------------------------
                FillListCore(lstArg, File, FindStringArg, ReplaceArg)

            Next

        Next

        'This is what does the recursive calls.  
        'Due to recursion, subdirectories of subdirectories will be
        'found as well.
        For Each tdiSub As DirectoryInfo In tdi.GetDirectories()

            ' Files of this folder are handled before descending. Errors from GetDirectories, such
            ' as access denied, are not caught here and end the walk for every remaining folder.
            FillRoot(lstArg, tdiSub, sPatterns, FindStringArg, ReplaceArg)

        Next

    End Sub


    Private Sub FillListCore(ByVal lst As ListBox, FI As FileInfo, FindARG As String, ReplaceARG As String)

        Try

            'If no replacement is desired, just include the filename
            If (FindARG Is Nothing) Then

                'Here is where we add the matching file to the list ---***********
                lst.Items.Add(FI.FullName)
            Else

                'This routine follows if you have a replacement you want to make.
                Dim enc As System.Text.Encoding = FileEncoding(FI.FullName)
                Dim sText As String = System.IO.File.ReadAllText(FI.FullName, enc)
                Dim sNewText As String = sText
                Dim bListed As Boolean = False
                ' FindARG and ReplaceARG are comma-separated lists: each find text is replaced by
                ' the replacement at the same position.
                Dim sFinds() As String = FindARG.Split(","c)
                For i As Integer = 0 To sFinds.Length - 1
                    ' A match means the find string sits inside a longer identifier. In its upper- or
                    ' lower-case form it is followed by capital letters or digits, or preceded by word
                    ' characters. Matching is case-sensitive.
                    Dim r As New Regex("\b\w*" & Regex.Escape(sFinds(i).ToUpper) & "[A-Z0-9]+\w*\b|\b\w+[A-Z0-9]*" & Regex.Escape(sFinds(i).ToLower) & "[A-Z0-9]+\w*\b|\b\w*" & Regex.Escape(sFinds(i).ToLower) & "[A-Z0-9]+\b|\b(?<![A-Z])[A-Z0-9]+\w*" & Regex.Escape(sFinds(i).ToLower) & "\w*\b|\b(?<![a-z])[a-z0-9]+\w*" & Regex.Escape(sFinds(i).ToUpper) & "\w*\b") 'start with wildcard #letter or number##wildcard, end with wildcard#letter or number##wildcard
                    ' The test is inverted: a find text is replaced only when the pattern does not
                    ' match and the file contains it.
                    If Not r.Match(sText).Success AndAlso sText.Contains(sFinds(i)) Then
                        bListed = True
                        If ReplaceARG IsNot Nothing Then
                            ' String.Replace is case-sensitive and replaces every occurrence in the
                            ' file, not only the positions the regex looked at.
                            sNewText = sNewText.Replace(sFinds(i), ReplaceARG.Split(","c)(i))
                        End If
                    End If
                Next
                If bListed Then
                    lst.Items.Add(FI.FullName)
                    If ReplaceARG IsNot Nothing Then
                        System.IO.File.WriteAllText(FI.FullName, sNewText, enc)
                    End If
                End If

            End If

        Catch ex As Exception

            ' Read or write errors are reported per file, and the walk continues with the next
            ' file.
            MessageBox.Show("Error in file: " & FI.FullName & ". " & ex.Message)

        End Try

    End Sub

    Private Sub FillListFPICore(ByVal lst As ListBox, FI As FileInfo, FindARG As String, ReplaceARG As String)

        Try
            'If no replacement is desired, just include the filename
            If (FindARG Is Nothing) Then
                'Here is where we add the matching file to the list
                LST_FPI_Files.Items.Add(FI.FullName)
            Else
                'This routine follows if you have a replacement you want to make.
                Dim enc As System.Text.Encoding = FileEncoding(FI.FullName)
                Dim sText As String = System.IO.File.ReadAllText(FI.FullName, enc)
                ' Unlike FillListCore, a match here includes the file. The match needs the find
                ' string, the prefix itself, at the start of a word in all-lower or all-upper case.
                Dim r As New Regex("(?<![\w])" & Regex.Escape(FindARG.ToLower) & "\w*\b|\b(?<![a-z])" & Regex.Escape(FindARG.ToUpper) & "\w*\b")
                If r.Match(sText).Success Then
                    LST_FPI_Files.Items.Add(FI.FullName)
                    If ReplaceARG IsNot Nothing Then
                        ' Every occurrence of FindARG in the file is replaced, including ones away
                        ' from the matched word.
                        System.IO.File.WriteAllText(FI.FullName, (sText.Replace(FindARG, ReplaceARG)), enc)
                    End If
                End If

            End If
        Catch ex As Exception

            MessageBox.Show("Error in file: " & FI.FullName & ". " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Same logic as FillListFPICore. The separate entry points let each FPI find box run its own
    ''' pass.
    ''' </summary>
    Private Sub FillListFPICore2(ByVal lst As ListBox, FI As FileInfo, FindARG As String, ReplaceARG As String)

        Try
            'If no replacement is desired, just include the filename
            If (FindARG Is Nothing) Then
                'Here is where we add the matching file to the list
                LST_FPI_Files.Items.Add(FI.FullName)
            Else
                'This routine follows if you have a replacement you want to make.
                Dim enc As System.Text.Encoding = FileEncoding(FI.FullName)
                Dim sText As String = System.IO.File.ReadAllText(FI.FullName, enc)
                Dim r As New Regex("(?<![\w])" & Regex.Escape(FindARG.ToLower) & "\w*\b|\b(?<![a-z])" & Regex.Escape(FindARG.ToUpper) & "\w*\b")
                If r.Match(sText).Success Then
                    LST_FPI_Files.Items.Add(FI.FullName)
                    If ReplaceARG IsNot Nothing Then
                        System.IO.File.WriteAllText(FI.FullName, (sText.Replace(FindARG, ReplaceARG)), enc)
                    End If
                End If

            End If
        Catch ex As Exception

            MessageBox.Show("Error in file: " & FI.FullName & ". " & ex.Message)

        End Try

    End Sub

    Private Sub FillListFPICore3(ByVal lst As ListBox, FI As FileInfo, FindARG As String, ReplaceARG As String)

        Try
            'If no replacement is desired, just include the filename
            If (FindARG Is Nothing) Then
                'Here is where we add the matching file to the list
                LST_FPI_Files.Items.Add(FI.FullName)
            Else
                'This routine follows if you have a replacement you want to make.
                Dim enc As System.Text.Encoding = FileEncoding(FI.FullName)
                Dim sText As String = System.IO.File.ReadAllText(FI.FullName, enc)
                Dim r As New Regex("(?<![\w])" & Regex.Escape(FindARG.ToLower) & "\w*\b|\b(?<![a-z])" & Regex.Escape(FindARG.ToUpper) & "\w*\b")
                If r.Match(sText).Success Then
                    LST_FPI_Files.Items.Add(FI.FullName)
                    If ReplaceARG IsNot Nothing Then
                        System.IO.File.WriteAllText(FI.FullName, (sText.Replace(FindARG, ReplaceARG)), enc)
                    End If
                End If

            End If
        Catch ex As Exception

            MessageBox.Show("Error in file: " & FI.FullName & ". " & ex.Message)

        End Try

    End Sub

    Private Sub FillListFPICore4(ByVal lst As ListBox, FI As FileInfo, FindARG As String, ReplaceARG As String)

        Try
            'If no replacement is desired, just include the filename
            If (FindARG Is Nothing) Then
                'Here is where we add the matching file to the list
                LST_FPI_Files.Items.Add(FI.FullName)
            Else
                'This routine follows if you have a replacement you want to make.
                Dim enc As System.Text.Encoding = FileEncoding(FI.FullName)
                Dim sText As String = System.IO.File.ReadAllText(FI.FullName, enc)
                Dim r As New Regex("(?<![\w])" & Regex.Escape(FindARG.ToLower) & "\w*\b|\b(?<![a-z])" & Regex.Escape(FindARG.ToUpper) & "\w*\b")
                If r.Match(sText).Success Then
                    LST_FPI_Files.Items.Add(FI.FullName)
                    If ReplaceARG IsNot Nothing Then
                        System.IO.File.WriteAllText(FI.FullName, (sText.Replace(FindARG, ReplaceARG)), enc)
                    End If
                End If

            End If
        Catch ex As Exception

            MessageBox.Show("Error in file: " & FI.FullName & ". " & ex.Message)

        End Try

    End Sub

    Private Sub FillListFPICore5(ByVal lst As ListBox, FI As FileInfo, FindARG As String, ReplaceARG As String)

        Try
            'If no replacement is desired, just include the filename
            If (FindARG Is Nothing) Then
                'Here is where we add the matching file to the list
                LST_FPI_Files.Items.Add(FI.FullName)
            Else
                'This routine follows if you have a replacement you want to make.
                Dim enc As System.Text.Encoding = FileEncoding(FI.FullName)
                Dim sText As String = System.IO.File.ReadAllText(FI.FullName, enc)
                Dim r As New Regex("(?<![\w])" & Regex.Escape(FindARG.ToLower) & "\w*\b|\b(?<![a-z])" & Regex.Escape(FindARG.ToUpper) & "\w*\b")
                If r.Match(sText).Success Then
                    LST_FPI_Files.Items.Add(FI.FullName)
                    If ReplaceARG IsNot Nothing Then
                        System.IO.File.WriteAllText(FI.FullName, (sText.Replace(FindARG, ReplaceARG)), enc)
                    End If
                End If

            End If
        Catch ex As Exception

            MessageBox.Show("Error in file: " & FI.FullName & ". " & ex.Message)

        End Try

    End Sub

    '************* Provides an array of STRING file patterns **********************************
    Private Function GetFilePatterns(sFileTypes As String) As String()
        'Initialize
        If sFileTypes.Contains("(") Then
            ' Only the text between the first "(" and the next ")" is used. Without a closing ")",
            ' GetBetween throws and the caller's Catch shows the message.
            sFileTypes = GetBetween(sFileTypes, "(", ")")
        End If
        ' Empty entries are kept, so "*.vb; " yields {"*.vb", ""} after trimming.
        Dim result As String() = sFileTypes.Split(";"c)
        'Remove whitespace from all filenames
        Dim i As Integer
        For i = 0 To result.Length - 1
            result(i) = result(i).Trim
        Next
        'Provide file patterns
        Return result
    End Function
    '*****************************************************************************************

    ''' <summary>
    ''' The encoding that a file is read and written back in: the one its byte order mark names,
    ''' else UTF-8 when its bytes are valid UTF-8, else the ANSI code page.
    ''' </summary>
    Private Function FileEncoding(sFile As String) As System.Text.Encoding
        Using sr As New StreamReader(sFile, New System.Text.UTF8Encoding(False, True), True)
            Try
                sr.ReadToEnd()
                Return sr.CurrentEncoding
            Catch ex As System.Text.DecoderFallbackException
                Return System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
            End Try
        End Using
    End Function

    Private Function GetBetween(sText As String, sStart As String, sEnd As String) As String
        ' Example: sText = "Code (*.vb)" and sStart = "(" found at 5 give iStart = 6. Then sEnd = ")"
        ' found at 10 gives Substring(6, 4) = "*.vb".
        Dim iStart = sText.IndexOf(sStart) + sStart.Length
        Dim iEnd = sText.IndexOf(sEnd, iStart)
        Return sText.Substring(iStart, iEnd - iStart)
    End Function


    Private Sub lstFiles_DoubleClick(sender As Object, e As EventArgs) Handles lstFiles.DoubleClick
        ' Open the selected file in the default program.    
        For Each file As String In lstFiles.SelectedItems
            System.Diagnostics.Process.Start(file)
        Next

    End Sub

    ''' <summary>
    ''' The Basic and PBR modes fill identical find and replace texts. Checking one unchecks and
    ''' disables the other, while unchecking clears every box and disables btnFindAndReplace.
    ''' </summary>
    Private Sub CHK_Basic_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_Basic.CheckedChanged
        If CHK_Basic.Checked = True Then
            txtFind.Text = ""
            TXT_FindFPI.Text = ""
            ' FillListCore splits txtFind and txtReplaceWith at the commas and pairs them.
            txtFind.Text = "&H,&O,&B,FPI_"
            TXT_FindFPI.Text = "FPI_"
            TXT_FindFPI2.Text = ""
            TXT_FindFPI2.Text = "&H"
            TXT_FindFPI3.Text = ""
            TXT_FindFPI3.Text = "&O"
            TXT_FindFPI4.Text = ""
            TXT_FindFPI4.Text = "&B"
            TXT_FindFPI5.Text = ""
            TXT_FindFPI5.Text = "FPI_"
            ' Its handler runs only if CHK_PBR was checked. Because CHK_Basic is disabled while
            ' CHK_PBR is checked, this line normally changes nothing.
            CHK_PBR.Checked = False
            CHK_PBR.Enabled = False
            AppHelpers.PendingText = "'&H,'&O,'&B,FPI_"
            txtReplaceWith.Text = ""
            TXT_ReplaceFPI.Text = ""
            txtReplaceWith.Text = AppHelpers.PendingText
            TXT_ReplaceFPI.Text = "FPIC."
            ' btnFindAndReplace is enabled only while one of the two modes is checked.
            btnFindAndReplace.Enabled = True
        Else
            txtFind.Text = ""
            TXT_FindFPI.Text = ""
            TXT_FindFPI2.Text = ""
            TXT_FindFPI3.Text = ""
            TXT_FindFPI4.Text = ""
            TXT_FindFPI5.Text = ""
            txtReplaceWith.Text = ""
            TXT_ReplaceFPI.Text = ""
            CHK_PBR.Enabled = True
            btnFindAndReplace.Enabled = False
        End If
    End Sub

    Private Sub CHK_PBR_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PBR.CheckedChanged
        If CHK_PBR.Checked = True Then
            txtFind.Text = ""
            TXT_FindFPI.Text = ""
            txtFind.Text = "&H,&O,&B,FPI_"
            TXT_FindFPI.Text = "FPI_"
            TXT_FindFPI2.Text = ""
            TXT_FindFPI2.Text = "&H"
            TXT_FindFPI3.Text = ""
            TXT_FindFPI3.Text = "&O"
            TXT_FindFPI4.Text = ""
            TXT_FindFPI4.Text = "&B"
            TXT_FindFPI5.Text = ""
            TXT_FindFPI5.Text = "FPI_"
            ' Mirrors the exclusion in CHK_Basic_CheckedChanged, so the two modes are never active
            ' together.
            CHK_Basic.Checked = False
            CHK_Basic.Enabled = False
            AppHelpers.PendingText = "'&H,'&O,'&B,FPI_"
            txtReplaceWith.Text = ""
            TXT_ReplaceFPI.Text = ""
            txtReplaceWith.Text = AppHelpers.PendingText
            TXT_ReplaceFPI.Text = "FPIC."
            btnFindAndReplace.Enabled = True
        Else
            txtFind.Text = ""
            TXT_FindFPI.Text = ""
            TXT_FindFPI2.Text = ""
            TXT_FindFPI3.Text = ""
            TXT_FindFPI4.Text = ""
            TXT_FindFPI5.Text = ""
            txtReplaceWith.Text = ""
            TXT_ReplaceFPI.Text = ""
            CHK_Basic.Enabled = True
            btnFindAndReplace.Enabled = False
        End If
    End Sub

End Class
