<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_FPE_Tools
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FPE_Tools))
        Me.label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.btnPickStartDirectory = New System.Windows.Forms.Button()
        Me.fbdStartDirectory = New System.Windows.Forms.FolderBrowserDialog()
        Me.cboPattern = New System.Windows.Forms.ComboBox()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.CHK_Basic = New System.Windows.Forms.CheckBox()
        Me.CHK_PBR = New System.Windows.Forms.CheckBox()
        Me.btnFindAndReplace = New System.Windows.Forms.Button()
        Me.CHK_ReplaceFPI = New System.Windows.Forms.CheckBox()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.txtReplaceWith = New System.Windows.Forms.TextBox()
        Me.txtStartDirectory = New System.Windows.Forms.TextBox()
        Me.TXT_FindFPI = New System.Windows.Forms.TextBox()
        Me.TXT_ReplaceFPI = New System.Windows.Forms.TextBox()
        Me.LST_FPI_Files = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TXT_FindFPI2 = New System.Windows.Forms.TextBox()
        Me.TXT_FindFPI3 = New System.Windows.Forms.TextBox()
        Me.TXT_FindFPI4 = New System.Windows.Forms.TextBox()
        Me.TXT_FindFPI5 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.ForeColor = System.Drawing.Color.Red
        Me.label2.Location = New System.Drawing.Point(65, 49)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(483, 15)
        Me.label2.TabIndex = 10
        Me.label2.Text = "NOTE: Replacing will change every occurance of the string with the replacement st" &
    "ring."
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(9, 26)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(82, 13)
        Me.label1.TabIndex = 7
        Me.label1.Text = "Starting Directory"
        '
        'btnPickStartDirectory
        '
        Me.btnPickStartDirectory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPickStartDirectory.Location = New System.Drawing.Point(599, 22)
        Me.btnPickStartDirectory.Name = "btnPickStartDirectory"
        Me.btnPickStartDirectory.Size = New System.Drawing.Size(29, 23)
        Me.btnPickStartDirectory.TabIndex = 13
        Me.btnPickStartDirectory.Text = "..."
        Me.btnPickStartDirectory.UseVisualStyleBackColor = True
        '
        'fbdStartDirectory
        '
        Me.fbdStartDirectory.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'cboPattern
        '
        Me.cboPattern.FormattingEnabled = True
        Me.cboPattern.Items.AddRange(New Object() {"*.*"})
        Me.cboPattern.Location = New System.Drawing.Point(807, 261)
        Me.cboPattern.Name = "cboPattern"
        Me.cboPattern.Size = New System.Drawing.Size(45, 21)
        Me.cboPattern.TabIndex = 8
        Me.cboPattern.Text = "*.*"
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(858, 261)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(93, 23)
        Me.btnFind.TabIndex = 11
        Me.btnFind.Text = "Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'CHK_Basic
        '
        Me.CHK_Basic.AutoSize = True
        Me.CHK_Basic.Enabled = False
        Me.CHK_Basic.Location = New System.Drawing.Point(10, 261)
        Me.CHK_Basic.Name = "CHK_Basic"
        Me.CHK_Basic.Size = New System.Drawing.Size(168, 17)
        Me.CHK_Basic.TabIndex = 14
        Me.CHK_Basic.Text = "Find and replace Basic vars"
        Me.CHK_Basic.UseVisualStyleBackColor = True
        '
        'CHK_PBR
        '
        Me.CHK_PBR.AutoSize = True
        Me.CHK_PBR.Enabled = False
        Me.CHK_PBR.Location = New System.Drawing.Point(10, 284)
        Me.CHK_PBR.Name = "CHK_PBR"
        Me.CHK_PBR.Size = New System.Drawing.Size(170, 17)
        Me.CHK_PBR.TabIndex = 15
        Me.CHK_PBR.Text = "Find and replace PBR vars"
        Me.CHK_PBR.UseVisualStyleBackColor = True
        '
        'btnFindAndReplace
        '
        Me.btnFindAndReplace.Enabled = False
        Me.btnFindAndReplace.Location = New System.Drawing.Point(520, 301)
        Me.btnFindAndReplace.Name = "btnFindAndReplace"
        Me.btnFindAndReplace.Size = New System.Drawing.Size(118, 23)
        Me.btnFindAndReplace.TabIndex = 12
        Me.btnFindAndReplace.Text = "Find and replace"
        Me.btnFindAndReplace.UseVisualStyleBackColor = True
        '
        'CHK_ReplaceFPI
        '
        Me.CHK_ReplaceFPI.AutoSize = True
        Me.CHK_ReplaceFPI.Enabled = False
        Me.CHK_ReplaceFPI.Location = New System.Drawing.Point(807, 290)
        Me.CHK_ReplaceFPI.Name = "CHK_ReplaceFPI"
        Me.CHK_ReplaceFPI.Size = New System.Drawing.Size(118, 17)
        Me.CHK_ReplaceFPI.TabIndex = 16
        Me.CHK_ReplaceFPI.Text = "Find and replace FPI"
        Me.CHK_ReplaceFPI.UseVisualStyleBackColor = True
        '
        'lstFiles
        '
        Me.lstFiles.FormattingEnabled = True
        Me.lstFiles.Location = New System.Drawing.Point(12, 67)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(626, 186)
        Me.lstFiles.TabIndex = 14
        '
        'txtFind
        '
        Me.txtFind.Location = New System.Drawing.Point(10, 534)
        Me.txtFind.Multiline = True
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(199, 83)
        Me.txtFind.TabIndex = 14
        '
        'txtReplaceWith
        '
        Me.txtReplaceWith.Location = New System.Drawing.Point(858, 534)
        Me.txtReplaceWith.Multiline = True
        Me.txtReplaceWith.Name = "txtReplaceWith"
        Me.txtReplaceWith.Size = New System.Drawing.Size(231, 83)
        Me.txtReplaceWith.TabIndex = 14
        '
        'txtStartDirectory
        '
        Me.txtStartDirectory.Location = New System.Drawing.Point(93, 24)
        Me.txtStartDirectory.Name = "txtStartDirectory"
        Me.txtStartDirectory.Size = New System.Drawing.Size(501, 20)
        Me.txtStartDirectory.TabIndex = 17
        '
        'TXT_FindFPI
        '
        Me.TXT_FindFPI.Location = New System.Drawing.Point(11, 429)
        Me.TXT_FindFPI.Multiline = True
        Me.TXT_FindFPI.Name = "TXT_FindFPI"
        Me.TXT_FindFPI.Size = New System.Drawing.Size(194, 86)
        Me.TXT_FindFPI.TabIndex = 18
        '
        'TXT_ReplaceFPI
        '
        Me.TXT_ReplaceFPI.Location = New System.Drawing.Point(854, 429)
        Me.TXT_ReplaceFPI.Multiline = True
        Me.TXT_ReplaceFPI.Name = "TXT_ReplaceFPI"
        Me.TXT_ReplaceFPI.Size = New System.Drawing.Size(231, 86)
        Me.TXT_ReplaceFPI.TabIndex = 19
        '
        'LST_FPI_Files
        '
        Me.LST_FPI_Files.FormattingEnabled = True
        Me.LST_FPI_Files.Location = New System.Drawing.Point(807, 67)
        Me.LST_FPI_Files.Name = "LST_FPI_Files"
        Me.LST_FPI_Files.Size = New System.Drawing.Size(261, 186)
        Me.LST_FPI_Files.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(186, 264)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(389, 34)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "NOTE: FPI declarations are not allowed in subs or functions (Declare statement)!" &
    vbCrLf & "          They must be on global level, and therefore are parsed specially."
        '
        'TXT_FindFPI2
        '
        Me.TXT_FindFPI2.Location = New System.Drawing.Point(211, 429)
        Me.TXT_FindFPI2.Multiline = True
        Me.TXT_FindFPI2.Name = "TXT_FindFPI2"
        Me.TXT_FindFPI2.Size = New System.Drawing.Size(194, 86)
        Me.TXT_FindFPI2.TabIndex = 22
        '
        'TXT_FindFPI3
        '
        Me.TXT_FindFPI3.Location = New System.Drawing.Point(411, 429)
        Me.TXT_FindFPI3.Multiline = True
        Me.TXT_FindFPI3.Name = "TXT_FindFPI3"
        Me.TXT_FindFPI3.Size = New System.Drawing.Size(194, 86)
        Me.TXT_FindFPI3.TabIndex = 23
        '
        'TXT_FindFPI4
        '
        Me.TXT_FindFPI4.Location = New System.Drawing.Point(611, 429)
        Me.TXT_FindFPI4.Multiline = True
        Me.TXT_FindFPI4.Name = "TXT_FindFPI4"
        Me.TXT_FindFPI4.Size = New System.Drawing.Size(194, 86)
        Me.TXT_FindFPI4.TabIndex = 24
        '
        'TXT_FindFPI5
        '
        Me.TXT_FindFPI5.Location = New System.Drawing.Point(611, 521)
        Me.TXT_FindFPI5.Multiline = True
        Me.TXT_FindFPI5.Name = "TXT_FindFPI5"
        Me.TXT_FindFPI5.Size = New System.Drawing.Size(194, 86)
        Me.TXT_FindFPI5.TabIndex = 25
        '
        'FRM_FPE_Tools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(659, 336)
        Me.Controls.Add(Me.TXT_FindFPI5)
        Me.Controls.Add(Me.TXT_FindFPI4)
        Me.Controls.Add(Me.TXT_FindFPI3)
        Me.Controls.Add(Me.TXT_FindFPI2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LST_FPI_Files)
        Me.Controls.Add(Me.TXT_ReplaceFPI)
        Me.Controls.Add(Me.TXT_FindFPI)
        Me.Controls.Add(Me.txtStartDirectory)
        Me.Controls.Add(Me.lstFiles)
        Me.Controls.Add(Me.txtReplaceWith)
        Me.Controls.Add(Me.CHK_ReplaceFPI)
        Me.Controls.Add(Me.btnFindAndReplace)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.CHK_PBR)
        Me.Controls.Add(Me.CHK_Basic)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.btnPickStartDirectory)
        Me.Controls.Add(Me.cboPattern)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.txtFind)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(675, 375)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(675, 375)
        Me.Name = "FRM_FPE_Tools"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FPE Tools"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents btnPickStartDirectory As System.Windows.Forms.Button
    Friend WithEvents fbdStartDirectory As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cboPattern As System.Windows.Forms.ComboBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents CHK_Basic As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_PBR As System.Windows.Forms.CheckBox
    Friend WithEvents btnFindAndReplace As System.Windows.Forms.Button
    Friend WithEvents CHK_ReplaceFPI As System.Windows.Forms.CheckBox
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents txtReplaceWith As System.Windows.Forms.TextBox
    Friend WithEvents txtStartDirectory As System.Windows.Forms.TextBox
    Friend WithEvents TXT_FindFPI As TextBox
    Friend WithEvents TXT_ReplaceFPI As TextBox
    Friend WithEvents LST_FPI_Files As ListBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TXT_FindFPI2 As TextBox
    Friend WithEvents TXT_FindFPI3 As TextBox
    Friend WithEvents TXT_FindFPI4 As TextBox
    Friend WithEvents TXT_FindFPI5 As TextBox
End Class
