Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblScaleValue As System.Windows.Forms.Label
    Friend WithEvents lbFiles As ListBoxDD
    Friend WithEvents btFileAdd As System.Windows.Forms.Button
    Friend WithEvents btFileRemove As System.Windows.Forms.Button
    Friend WithEvents btBuild As System.Windows.Forms.Button
    Friend WithEvents btBrowse As System.Windows.Forms.Button
    Friend WithEvents tbOutputPath As System.Windows.Forms.TextBox
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents sfdOutput As System.Windows.Forms.SaveFileDialog
    Friend WithEvents gbOutput As System.Windows.Forms.GroupBox
    Friend WithEvents cbColumns As System.Windows.Forms.ComboBox
    Friend WithEvents gbInput As System.Windows.Forms.GroupBox
    Friend WithEvents ofdInput As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btFileClear As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents btSort As System.Windows.Forms.Button
    Friend WithEvents lblColumns As System.Windows.Forms.Label
    Friend WithEvents gbBuild As System.Windows.Forms.GroupBox
    Friend WithEvents btUnsort As System.Windows.Forms.Button
    Friend WithEvents lblRowCount As System.Windows.Forms.Label
    Friend WithEvents lblQuality As System.Windows.Forms.Label
    Friend WithEvents lblQualityValue As System.Windows.Forms.Label
    Friend WithEvents tbarQuality As System.Windows.Forms.TrackBar
    Friend WithEvents sbMain As System.Windows.Forms.StatusBar
    Friend WithEvents sbp1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents lblScale As System.Windows.Forms.Label
    Friend WithEvents tbDescription As System.Windows.Forms.TextBox
    Friend WithEvents tbarScale As System.Windows.Forms.TrackBar
    Friend WithEvents btClear As System.Windows.Forms.Button
    Friend WithEvents btOpen As System.Windows.Forms.Button
    Friend WithEvents btOptions As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.btBuild = New System.Windows.Forms.Button
        Me.lbFiles = New ListBoxDD
        Me.btFileAdd = New System.Windows.Forms.Button
        Me.btFileRemove = New System.Windows.Forms.Button
        Me.lblColumns = New System.Windows.Forms.Label
        Me.gbInput = New System.Windows.Forms.GroupBox
        Me.btUnsort = New System.Windows.Forms.Button
        Me.lblRowCount = New System.Windows.Forms.Label
        Me.btFileClear = New System.Windows.Forms.Button
        Me.btSort = New System.Windows.Forms.Button
        Me.gbOutput = New System.Windows.Forms.GroupBox
        Me.btClear = New System.Windows.Forms.Button
        Me.lblDescription = New System.Windows.Forms.Label
        Me.tbDescription = New System.Windows.Forms.TextBox
        Me.lblScaleValue = New System.Windows.Forms.Label
        Me.tbarScale = New System.Windows.Forms.TrackBar
        Me.lblScale = New System.Windows.Forms.Label
        Me.lblQualityValue = New System.Windows.Forms.Label
        Me.tbarQuality = New System.Windows.Forms.TrackBar
        Me.lblQuality = New System.Windows.Forms.Label
        Me.cbColumns = New System.Windows.Forms.ComboBox
        Me.lblFilename = New System.Windows.Forms.Label
        Me.tbOutputPath = New System.Windows.Forms.TextBox
        Me.btBrowse = New System.Windows.Forms.Button
        Me.btOptions = New System.Windows.Forms.Button
        Me.sfdOutput = New System.Windows.Forms.SaveFileDialog
        Me.ofdInput = New System.Windows.Forms.OpenFileDialog
        Me.gbBuild = New System.Windows.Forms.GroupBox
        Me.btOpen = New System.Windows.Forms.Button
        Me.sbMain = New System.Windows.Forms.StatusBar
        Me.sbp1 = New System.Windows.Forms.StatusBarPanel
        Me.gbInput.SuspendLayout()
        Me.gbOutput.SuspendLayout()
        CType(Me.tbarScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbarQuality, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBuild.SuspendLayout()
        CType(Me.sbp1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btBuild
        '
        Me.btBuild.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btBuild.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btBuild.Location = New System.Drawing.Point(16, 24)
        Me.btBuild.Name = "btBuild"
        Me.btBuild.Size = New System.Drawing.Size(56, 24)
        Me.btBuild.TabIndex = 0
        Me.btBuild.Text = "Build"
        '
        'lbFiles
        '
        Me.lbFiles.AllowDrop = True
        Me.lbFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFiles.HorizontalScrollbar = True
        Me.lbFiles.Location = New System.Drawing.Point(16, 24)
        Me.lbFiles.Name = "lbFiles"
        Me.lbFiles.Size = New System.Drawing.Size(336, 251)
        Me.lbFiles.TabIndex = 0
        '
        'btFileAdd
        '
        Me.btFileAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFileAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFileAdd.Location = New System.Drawing.Point(376, 24)
        Me.btFileAdd.Name = "btFileAdd"
        Me.btFileAdd.Size = New System.Drawing.Size(56, 24)
        Me.btFileAdd.TabIndex = 1
        Me.btFileAdd.Text = "Add..."
        '
        'btFileRemove
        '
        Me.btFileRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFileRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFileRemove.Location = New System.Drawing.Point(376, 56)
        Me.btFileRemove.Name = "btFileRemove"
        Me.btFileRemove.Size = New System.Drawing.Size(56, 24)
        Me.btFileRemove.TabIndex = 2
        Me.btFileRemove.Text = "Remove"
        '
        'lblColumns
        '
        Me.lblColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblColumns.Location = New System.Drawing.Point(8, 96)
        Me.lblColumns.Name = "lblColumns"
        Me.lblColumns.Size = New System.Drawing.Size(64, 20)
        Me.lblColumns.TabIndex = 4
        Me.lblColumns.Text = "Columns:"
        Me.lblColumns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbInput
        '
        Me.gbInput.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInput.Controls.Add(Me.btUnsort)
        Me.gbInput.Controls.Add(Me.lblRowCount)
        Me.gbInput.Controls.Add(Me.btFileClear)
        Me.gbInput.Controls.Add(Me.btSort)
        Me.gbInput.Controls.Add(Me.lbFiles)
        Me.gbInput.Controls.Add(Me.btFileAdd)
        Me.gbInput.Controls.Add(Me.btFileRemove)
        Me.gbInput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbInput.Location = New System.Drawing.Point(16, 16)
        Me.gbInput.Name = "gbInput"
        Me.gbInput.Size = New System.Drawing.Size(448, 288)
        Me.gbInput.TabIndex = 1
        Me.gbInput.TabStop = False
        Me.gbInput.Text = "Input"
        '
        'btUnsort
        '
        Me.btUnsort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btUnsort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btUnsort.Location = New System.Drawing.Point(376, 168)
        Me.btUnsort.Name = "btUnsort"
        Me.btUnsort.Size = New System.Drawing.Size(56, 24)
        Me.btUnsort.TabIndex = 8
        Me.btUnsort.Text = "Unsort"
        '
        'lblRowCount
        '
        Me.lblRowCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRowCount.Location = New System.Drawing.Point(376, 216)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Size = New System.Drawing.Size(56, 16)
        Me.lblRowCount.TabIndex = 7
        Me.lblRowCount.Text = "Files: 0"
        Me.lblRowCount.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btFileClear
        '
        Me.btFileClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFileClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFileClear.Location = New System.Drawing.Point(376, 88)
        Me.btFileClear.Name = "btFileClear"
        Me.btFileClear.Size = New System.Drawing.Size(56, 24)
        Me.btFileClear.TabIndex = 6
        Me.btFileClear.Text = "Clear"
        '
        'btSort
        '
        Me.btSort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btSort.Location = New System.Drawing.Point(376, 136)
        Me.btSort.Name = "btSort"
        Me.btSort.Size = New System.Drawing.Size(56, 24)
        Me.btSort.TabIndex = 5
        Me.btSort.Text = "Sort"
        '
        'gbOutput
        '
        Me.gbOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbOutput.Controls.Add(Me.btClear)
        Me.gbOutput.Controls.Add(Me.lblDescription)
        Me.gbOutput.Controls.Add(Me.tbDescription)
        Me.gbOutput.Controls.Add(Me.lblScaleValue)
        Me.gbOutput.Controls.Add(Me.tbarScale)
        Me.gbOutput.Controls.Add(Me.lblScale)
        Me.gbOutput.Controls.Add(Me.lblQualityValue)
        Me.gbOutput.Controls.Add(Me.tbarQuality)
        Me.gbOutput.Controls.Add(Me.lblQuality)
        Me.gbOutput.Controls.Add(Me.cbColumns)
        Me.gbOutput.Controls.Add(Me.lblFilename)
        Me.gbOutput.Controls.Add(Me.lblColumns)
        Me.gbOutput.Controls.Add(Me.tbOutputPath)
        Me.gbOutput.Controls.Add(Me.btBrowse)
        Me.gbOutput.Controls.Add(Me.btOptions)
        Me.gbOutput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbOutput.Location = New System.Drawing.Point(16, 312)
        Me.gbOutput.Name = "gbOutput"
        Me.gbOutput.Size = New System.Drawing.Size(352, 224)
        Me.gbOutput.TabIndex = 2
        Me.gbOutput.TabStop = False
        Me.gbOutput.Text = "Output"
        '
        'btClear
        '
        Me.btClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btClear.Location = New System.Drawing.Point(288, 24)
        Me.btClear.Name = "btClear"
        Me.btClear.Size = New System.Drawing.Size(56, 24)
        Me.btClear.TabIndex = 26
        Me.btClear.Text = "Clear"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.Location = New System.Drawing.Point(8, 24)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(64, 56)
        Me.lblDescription.TabIndex = 22
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbDescription
        '
        Me.tbDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbDescription.Location = New System.Drawing.Point(80, 24)
        Me.tbDescription.MaxLength = 255
        Me.tbDescription.Multiline = True
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Size = New System.Drawing.Size(200, 56)
        Me.tbDescription.TabIndex = 21
        Me.tbDescription.Text = ""
        Me.tbDescription.WordWrap = False
        '
        'lblScaleValue
        '
        Me.lblScaleValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblScaleValue.Location = New System.Drawing.Point(288, 160)
        Me.lblScaleValue.Name = "lblScaleValue"
        Me.lblScaleValue.Size = New System.Drawing.Size(40, 20)
        Me.lblScaleValue.TabIndex = 15
        Me.lblScaleValue.Text = "10%"
        Me.lblScaleValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbarScale
        '
        Me.tbarScale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbarScale.AutoSize = False
        Me.tbarScale.LargeChange = 10
        Me.tbarScale.Location = New System.Drawing.Point(80, 160)
        Me.tbarScale.Maximum = 100
        Me.tbarScale.Minimum = 10
        Me.tbarScale.Name = "tbarScale"
        Me.tbarScale.Size = New System.Drawing.Size(200, 16)
        Me.tbarScale.SmallChange = 5
        Me.tbarScale.TabIndex = 14
        Me.tbarScale.TickFrequency = 5
        Me.tbarScale.Value = 10
        '
        'lblScale
        '
        Me.lblScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblScale.Location = New System.Drawing.Point(8, 160)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.Size = New System.Drawing.Size(64, 20)
        Me.lblScale.TabIndex = 13
        Me.lblScale.Text = "Scale:"
        Me.lblScale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblQualityValue
        '
        Me.lblQualityValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQualityValue.Location = New System.Drawing.Point(288, 128)
        Me.lblQualityValue.Name = "lblQualityValue"
        Me.lblQualityValue.Size = New System.Drawing.Size(40, 20)
        Me.lblQualityValue.TabIndex = 12
        Me.lblQualityValue.Text = "0"
        Me.lblQualityValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbarQuality
        '
        Me.tbarQuality.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbarQuality.AutoSize = False
        Me.tbarQuality.Location = New System.Drawing.Point(80, 128)
        Me.tbarQuality.Maximum = 100
        Me.tbarQuality.Name = "tbarQuality"
        Me.tbarQuality.Size = New System.Drawing.Size(200, 16)
        Me.tbarQuality.TabIndex = 11
        Me.tbarQuality.TickFrequency = 5
        '
        'lblQuality
        '
        Me.lblQuality.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblQuality.Location = New System.Drawing.Point(8, 128)
        Me.lblQuality.Name = "lblQuality"
        Me.lblQuality.Size = New System.Drawing.Size(64, 20)
        Me.lblQuality.TabIndex = 10
        Me.lblQuality.Text = "Quality:"
        Me.lblQuality.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbColumns
        '
        Me.cbColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColumns.Location = New System.Drawing.Point(80, 96)
        Me.cbColumns.Name = "cbColumns"
        Me.cbColumns.Size = New System.Drawing.Size(40, 21)
        Me.cbColumns.TabIndex = 9
        '
        'lblFilename
        '
        Me.lblFilename.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFilename.Location = New System.Drawing.Point(8, 192)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(64, 20)
        Me.lblFilename.TabIndex = 7
        Me.lblFilename.Text = "Filename:"
        Me.lblFilename.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbOutputPath
        '
        Me.tbOutputPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbOutputPath.Location = New System.Drawing.Point(80, 192)
        Me.tbOutputPath.Name = "tbOutputPath"
        Me.tbOutputPath.Size = New System.Drawing.Size(200, 20)
        Me.tbOutputPath.TabIndex = 8
        Me.tbOutputPath.Text = ""
        '
        'btBrowse
        '
        Me.btBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btBrowse.Location = New System.Drawing.Point(288, 192)
        Me.btBrowse.Name = "btBrowse"
        Me.btBrowse.Size = New System.Drawing.Size(24, 20)
        Me.btBrowse.TabIndex = 0
        Me.btBrowse.Text = "..."
        '
        'btOptions
        '
        Me.btOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOptions.Location = New System.Drawing.Point(288, 56)
        Me.btOptions.Name = "btOptions"
        Me.btOptions.Size = New System.Drawing.Size(56, 24)
        Me.btOptions.TabIndex = 6
        Me.btOptions.Text = "Options..."
        '
        'sfdOutput
        '
        Me.sfdOutput.DefaultExt = "jpg"
        Me.sfdOutput.FileName = "Untitled.jpg"
        Me.sfdOutput.Filter = "Image File (*.jpg;*bmp)|*.jpg;*.bmp"
        Me.sfdOutput.OverwritePrompt = False
        Me.sfdOutput.Title = "Output"
        '
        'ofdInput
        '
        Me.ofdInput.Filter = "Image File (*.jpg;*.jpeg;*.gif;*.bmp)|*.jpg;*.jpeg;*.gif;*.bmp"
        Me.ofdInput.Multiselect = True
        '
        'gbBuild
        '
        Me.gbBuild.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbBuild.Controls.Add(Me.btOpen)
        Me.gbBuild.Controls.Add(Me.btBuild)
        Me.gbBuild.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbBuild.Location = New System.Drawing.Point(376, 440)
        Me.gbBuild.Name = "gbBuild"
        Me.gbBuild.Size = New System.Drawing.Size(88, 96)
        Me.gbBuild.TabIndex = 4
        Me.gbBuild.TabStop = False
        '
        'btOpen
        '
        Me.btOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOpen.Enabled = False
        Me.btOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOpen.Location = New System.Drawing.Point(16, 56)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.Size = New System.Drawing.Size(56, 24)
        Me.btOpen.TabIndex = 1
        Me.btOpen.Text = "Open"
        '
        'sbMain
        '
        Me.sbMain.Location = New System.Drawing.Point(0, 552)
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbp1})
        Me.sbMain.ShowPanels = True
        Me.sbMain.Size = New System.Drawing.Size(480, 22)
        Me.sbMain.SizingGrip = False
        Me.sbMain.TabIndex = 5
        '
        'sbp1
        '
        Me.sbp1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbp1.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbp1.Width = 480
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(480, 574)
        Me.Controls.Add(Me.sbMain)
        Me.Controls.Add(Me.gbBuild)
        Me.Controls.Add(Me.gbOutput)
        Me.Controls.Add(Me.gbInput)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.Text = "PicJoiner"
        Me.gbInput.ResumeLayout(False)
        Me.gbOutput.ResumeLayout(False)
        CType(Me.tbarScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbarQuality, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBuild.ResumeLayout(False)
        CType(Me.sbp1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
