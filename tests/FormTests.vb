Imports System.Reflection
Imports System.Threading

''' <summary>
''' Drives FRM_FPE_Tools as the program creates it, through its own controls, on files that each
''' test writes into a temporary folder.
''' </summary>
Public Class FormTests
    Implements IDisposable

    Private ReadOnly form As New xFPE.FRM_FPE_Tools()
    ''' <summary>
    ''' Each test gets its own random folder, and FullName makes it absolute so that the paths built
    ''' by Write match the entries the form lists.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub New()
        ' Showing the form makes it visible, which the Visible assertions rely on.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' The delete is recursive because tests write into subfolders.
        Directory.Delete(folder, True)
    End Sub

    Private Function Ctl(name As String) As Object
        ' Lookup is by name among the form's direct controls. Returning Object lets the tests use
        ' Text, Checked, SelectedIndex and PerformClick late-bound on any kind of control.
        Return form.Controls(name)
    End Function

    Private Function Listed(name As String) As String()
        ' The entries are sorted so the list's order doesn't matter. The expected arrays are
        ' written in the same sorted order, for example "a.bas" before "sub/b.vb".
        Return CType(Ctl(name), ListBox).Items.Cast(Of String)().OrderBy(Function(f) f).ToArray()
    End Function

    Private Function Write(name As String, text As String) As String
        Dim file = Path.Combine(folder, name)
        ' This creates any subfolder in the name, such as "sub" in "sub/b.vb", before the file is
        ' written.
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        System.IO.File.WriteAllText(file, text)
        Return file
    End Function

    ' Runs act while a timer answers each dialog that the form opens: it records the dialog's
    ' caption and, for a message box, ": " and its text, then presses its OK, or its Cancel.
    Private Function Answer(act As Action, Optional cancel As Boolean = False) As List(Of String)
        Dim seen As New List(Of String)
        Dim textField = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' A Windows Forms timer ticks on the UI thread. While act is blocked inside a modal
        ' dialog, that dialog's message loop still runs the ticks.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms
                    ' The form under test and hidden forms are skipped, so only dialogs are
                    ' answered.
                    If dialog Is form OrElse Not dialog.Visible Then Continue For
                    seen.Add(dialog.Text & If(textField.DeclaringType.IsInstanceOfType(dialog), ": " & CStr(textField.GetValue(dialog)), ""))
                    ' Only one dialog is answered per tick. A dialog that opens another one is
                    ' therefore handled over later ticks, in the order they appear.
                    CType(If(cancel, dialog.CancelButton, dialog.AcceptButton), Button).PerformClick()
                    Exit For
                Next
            End Sub
        timer.Start()
        ' act runs synchronously, so it returns only after every dialog it opened has been closed.
        act()
        timer.Stop()
        Return seen
    End Function

    ' "..." on the folder typed into "Starting Directory", answered with OK or Cancel.
    Private Function Pick(Optional cancel As Boolean = False) As List(Of String)
        ' The picker opens on the folder already typed into the box.
        Ctl("txtStartDirectory").Text = folder
        Return Answer(Sub() Ctl("btnPickStartDirectory").PerformClick(), cancel)
    End Function

    Private Function ModeTexts() As String()
        ' The order of these names matches the expected array in the mode test.
        Return {"txtFind", "TXT_FindFPI", "TXT_FindFPI2", "TXT_FindFPI3", "TXT_FindFPI4", "TXT_FindFPI5", "txtReplaceWith", "TXT_ReplaceFPI"}.Select(Function(n) CStr(Ctl(n).Text)).ToArray()
    End Function

    <Fact>
    Public Sub StartOpensTheWindowWithTheModesLocked()
        ' The built program is started under mono. It must still be running after three seconds,
        ' meaning it didn't exit at startup, and then it is killed.
        Using program = Process.Start("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xFPE.exe") & """")
            Assert.False(program.WaitForExit(3000))
            program.Kill()
        End Using
        Assert.Equal("FPE Tools", form.Text)
        Assert.Equal(0, Ctl("cboPattern").SelectedIndex)
        Assert.Equal("*.*", Ctl("cboPattern").Text)
        Assert.False(Ctl("CHK_Basic").Enabled)
        Assert.False(Ctl("CHK_PBR").Enabled)
        Assert.False(Ctl("btnFindAndReplace").Enabled)
    End Sub

    <Fact>
    Public Sub PickListsTheFolderAndUnlocksTheModes_CancelChangesNothing()
        Dim files = {Write("a.bas", ""), Write(Path.Combine("sub", "b.vb"), "")}
        ' Cancelling leaves the list empty and the modes locked.
        Pick(cancel:=True)
        Assert.Empty(Listed("lstFiles"))
        Assert.False(Ctl("CHK_Basic").Enabled)
        Dim seen = Pick()
        ' The picker's own caption is recorded first, so the results message is the last entry.
        ' The count of 2 includes the file in "sub".
        Assert.StartsWith("Initial Search Results: There are 2 total", seen.Last())
        Assert.Equal(folder, Ctl("txtStartDirectory").Text)
        Assert.Equal(files, Listed("lstFiles"))
        Assert.True(Ctl("CHK_Basic").Enabled)
        Assert.True(Ctl("CHK_PBR").Enabled)
    End Sub

    <Fact>
    Public Sub FindListsOnlyThePatternsKinds()
        Dim files = {Write("a.bas", ""), Write(Path.Combine("sub", "b.vb"), "")}
        Write("c.txt", "")
        Ctl("txtStartDirectory").Text = folder
        Ctl("cboPattern").Text = "Source (*.vb; *.bas)"
        ' Find is pressed without the picker. With this pattern, c.txt is not listed.
        Dim seen = Answer(Sub() Ctl("btnFind").PerformClick())
        Assert.StartsWith("Initial Search Results: There are 2 total", Assert.Single(seen))
        Assert.Equal(files, Listed("lstFiles"))
        Assert.Equal(files, Listed("LST_FPI_Files"))
        Assert.True(form.Visible)
    End Sub

    <Fact>
    Public Sub EmptyStartingFolderShowsTheErrorAndGoesOn()
        ' The message is taken from the runtime itself, so the test doesn't depend on its wording.
        Dim message = Assert.ThrowsAny(Of ArgumentException)(Function() New DirectoryInfo("")).Message
        Dim seen = Answer(Sub() Ctl("btnFind").PerformClick())
        ' Six message boxes with an empty caption are expected, each showing that message.
        Assert.Equal(Enumerable.Repeat(": " & message, 6), seen)
        Assert.Empty(Listed("lstFiles"))
        Assert.True(form.Visible)
    End Sub

    <Theory>
    <InlineData("CHK_Basic", "CHK_PBR")>
    <InlineData("CHK_PBR", "CHK_Basic")>
    Public Sub ModeFillsTheBoxesAndLocksTheOther_UncheckClearsThem(mode As String, other As String)
        ' The file contains FPI_, which the mode's replacement targets.
        Dim fpi = Write("fpi.bas", "Declare FPI_Open")
        Pick()
        Ctl(mode).Checked = True
        Assert.Equal({"&H,&O,&B,FPI_", "FPI_", "&H", "&O", "&B", "FPI_", "'&H,'&O,'&B,FPI_", "FPIC."}, ModeTexts())
        Assert.False(Ctl(other).Enabled)
        Assert.True(Ctl("btnFindAndReplace").Enabled)
        ' Picking the folder again only finds: nothing is rewritten and the window stays open.
        Assert.StartsWith("Initial Search Results: There are 0 total", Pick().Last())
        Assert.Equal("Declare FPI_Open", File.ReadAllText(fpi))
        Assert.True(form.Visible)
        Ctl(mode).Checked = False
        Assert.All(ModeTexts(), Sub(t) Assert.Equal("", t))
        Assert.True(Ctl(other).Enabled)
        Assert.False(Ctl("btnFindAndReplace").Enabled)
    End Sub

    <Fact>
    Public Sub FindAndReplaceRewritesTheSelectedFilesAndCloses()
        ' Lowercase &hff is expected to stay as it is, while uppercase &H, &O and &B each get an
        ' apostrophe.
        Dim main = Write("main.bas", "a = &hff : b = &HFF + &O17 + &B101")
        Dim fpi = Write("fpi.bas", "Declare FPI_Open")
        ' A legacy ANSI file keeps its encoding.
        Dim ansi = Write(Path.Combine("sub", "ansi.bas"), "")
        Dim encoding = Text.Encoding.GetEncoding(1252)
        File.WriteAllBytes(ansi, encoding.GetBytes("' café" & vbLf & "x = &HFF"))
        Pick()
        Ctl("CHK_Basic").Checked = True
        Dim seen = Answer(Sub() Ctl("btnFindAndReplace").PerformClick())
        Assert.StartsWith("More Search Results: There are a total of 2 total", Assert.Single(seen))
        Assert.Equal("a = &hff : b = '&HFF + '&O17 + '&B101", File.ReadAllText(main))
        Assert.Equal("Declare FPIC.Open", File.ReadAllText(fpi))
        ' Comparing bytes checks that é is still written as one code-page-1252 byte.
        Assert.Equal(encoding.GetBytes("' café" & vbLf & "x = '&HFF"), File.ReadAllBytes(ansi))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub UnreadableFileIsReportedAndWithNothingListedSaysNoMore()
        Dim embedded = Write("embedded.bas", "x&HA y&OB z&BC")
        Dim broken = Path.Combine(folder, "broken.bas")
        ' A symlink to a missing target makes the file listed but unreadable.
        Process.Start("ln", "-s missing """ & broken & """").WaitForExit()
        Pick()
        Ctl("CHK_PBR").Checked = True
        Dim seen = Answer(Sub() Ctl("btnFindAndReplace").PerformClick())
        ' Six error boxes for the broken file are expected, then one final message.
        Assert.Equal(7, seen.Count)
        Assert.All(seen.Take(6), Sub(s) Assert.StartsWith(": Error in file: " & broken & ". ", s))
        Assert.StartsWith("No More Search Results: ", seen.Last())
        ' Under PBR, prefixes that directly follow letters are expected to be left unchanged.
        Assert.Equal("x&HA y&OB z&BC", File.ReadAllText(embedded))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub DoubleClickStartsTheListedFile()
        Dim ran = Path.Combine(folder, "ran")
        Dim script = Write("run.sh", "#!/bin/sh" & vbLf & "touch """ & ran & """" & vbLf)
        ' The script needs execute permission before the form can start it.
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Pick()
        Dim list = CType(Ctl("lstFiles"), ListBox)
        list.SelectedItem = script
        ' OnDoubleClick is protected, so it is invoked through reflection to raise DoubleClick
        ' without a mouse.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
        ' The started process runs on its own, so the test waits up to ten seconds for its marker
        ' file.
        Assert.True(SpinWait.SpinUntil(Function() File.Exists(ran), 10000))
    End Sub

End Class
