Partial Public Class frmOptions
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btBackgroundColor As System.Windows.Forms.Button
    Friend WithEvents btFont As System.Windows.Forms.Button
    Friend WithEvents pbSample As System.Windows.Forms.PictureBox
    Friend WithEvents fdDescription As System.Windows.Forms.FontDialog
    Friend WithEvents btForegroundColor As System.Windows.Forms.Button
    Friend WithEvents cdColor As System.Windows.Forms.ColorDialog
    Friend WithEvents btTextBackgroundColor As System.Windows.Forms.Button
    Friend WithEvents cbAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents lblAlignment As System.Windows.Forms.Label
    Friend WithEvents cbBorderWidth As System.Windows.Forms.ComboBox
    Friend WithEvents lblBorderWidth As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btBackgroundColor = New System.Windows.Forms.Button()
        Me.btForegroundColor = New System.Windows.Forms.Button()
        Me.btFont = New System.Windows.Forms.Button()
        Me.pbSample = New System.Windows.Forms.PictureBox()
        Me.fdDescription = New System.Windows.Forms.FontDialog()
        Me.cdColor = New System.Windows.Forms.ColorDialog()
        Me.btTextBackgroundColor = New System.Windows.Forms.Button()
        Me.cbAlignment = New System.Windows.Forms.ComboBox()
        Me.lblAlignment = New System.Windows.Forms.Label()
        Me.cbBorderWidth = New System.Windows.Forms.ComboBox()
        Me.lblBorderWidth = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btOK
        '
        Me.btOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOK.Location = New System.Drawing.Point(400, 184)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(48, 24)
        Me.btOK.TabIndex = 0
        Me.btOK.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancel.Location = New System.Drawing.Point(344, 184)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(48, 24)
        Me.btCancel.TabIndex = 1
        Me.btCancel.Text = "Cancel"
        '
        'btBackgroundColor
        '
        Me.btBackgroundColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btBackgroundColor.Location = New System.Drawing.Point(336, 8)
        Me.btBackgroundColor.Name = "btBackgroundColor"
        Me.btBackgroundColor.Size = New System.Drawing.Size(112, 24)
        Me.btBackgroundColor.TabIndex = 30
        Me.btBackgroundColor.Text = "Background Color..."
        '
        'btForegroundColor
        '
        Me.btForegroundColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btForegroundColor.Location = New System.Drawing.Point(72, 8)
        Me.btForegroundColor.Name = "btForegroundColor"
        Me.btForegroundColor.Size = New System.Drawing.Size(112, 24)
        Me.btForegroundColor.TabIndex = 31
        Me.btForegroundColor.Text = "Border/Text Color..."
        '
        'btFont
        '
        Me.btFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFont.Location = New System.Drawing.Point(16, 8)
        Me.btFont.Name = "btFont"
        Me.btFont.Size = New System.Drawing.Size(48, 24)
        Me.btFont.TabIndex = 32
        Me.btFont.Text = "Font..."
        '
        'pbSample
        '
        Me.pbSample.Location = New System.Drawing.Point(16, 40)
        Me.pbSample.Name = "pbSample"
        Me.pbSample.Size = New System.Drawing.Size(432, 136)
        Me.pbSample.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbSample.TabIndex = 34
        Me.pbSample.TabStop = False
        '
        'fdDescription
        '
        Me.fdDescription.AllowVerticalFonts = False
        Me.fdDescription.Color = System.Drawing.Color.White
        Me.fdDescription.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fdDescription.FontMustExist = True
        Me.fdDescription.MaxSize = 40
        Me.fdDescription.MinSize = 10
        Me.fdDescription.ScriptsOnly = True
        Me.fdDescription.ShowEffects = False
        '
        'btTextBackgroundColor
        '
        Me.btTextBackgroundColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btTextBackgroundColor.Location = New System.Drawing.Point(192, 8)
        Me.btTextBackgroundColor.Name = "btTextBackgroundColor"
        Me.btTextBackgroundColor.Size = New System.Drawing.Size(136, 24)
        Me.btTextBackgroundColor.TabIndex = 35
        Me.btTextBackgroundColor.Text = "Text Background Color..."
        '
        'cbAlignment
        '
        Me.cbAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAlignment.Location = New System.Drawing.Point(80, 184)
        Me.cbAlignment.Name = "cbAlignment"
        Me.cbAlignment.Size = New System.Drawing.Size(96, 21)
        Me.cbAlignment.TabIndex = 36
        '
        'lblAlignment
        '
        Me.lblAlignment.Location = New System.Drawing.Point(16, 184)
        Me.lblAlignment.Name = "lblAlignment"
        Me.lblAlignment.Size = New System.Drawing.Size(64, 24)
        Me.lblAlignment.TabIndex = 37
        Me.lblAlignment.Text = "Alignment:"
        Me.lblAlignment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbBorderWidth
        '
        Me.cbBorderWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBorderWidth.Location = New System.Drawing.Point(280, 184)
        Me.cbBorderWidth.Name = "cbBorderWidth"
        Me.cbBorderWidth.Size = New System.Drawing.Size(48, 21)
        Me.cbBorderWidth.TabIndex = 38
        '
        'lblBorderWidth
        '
        Me.lblBorderWidth.Location = New System.Drawing.Point(200, 184)
        Me.lblBorderWidth.Name = "lblBorderWidth"
        Me.lblBorderWidth.Size = New System.Drawing.Size(80, 24)
        Me.lblBorderWidth.TabIndex = 39
        Me.lblBorderWidth.Text = "Border Width:"
        Me.lblBorderWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(458, 216)
        Me.Controls.Add(Me.lblBorderWidth)
        Me.Controls.Add(Me.cbBorderWidth)
        Me.Controls.Add(Me.lblAlignment)
        Me.Controls.Add(Me.cbAlignment)
        Me.Controls.Add(Me.btTextBackgroundColor)
        Me.Controls.Add(Me.pbSample)
        Me.Controls.Add(Me.btFont)
        Me.Controls.Add(Me.btForegroundColor)
        Me.Controls.Add(Me.btBackgroundColor)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.ResumeLayout(False)

    End Sub

End Class
