' Builds one image from a list of picture files: each picture is trimmed, scaled and placed in a
' grid with a border, an optional caption box is added, and the result is saved as JPEG or BMP.
' Settings come from RegistryData on load, fill the controls and the form fields (font, colours,
' alignment, border width), and are written back in OnClosing. The options dialog replaces those
' fields only when it returns OK. The file list in lbFiles is Build's only input, and each change
' to it ends in UpdateListboxExtent so the scroll width and file count stay current.
Option Explicit On 

Imports System.IO


Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        System.Windows.Forms.Application.EnableVisualStyles()
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' The caption font, colours, alignment and border width are kept in these fields, not in
    ''' controls. They are loaded in frmMain_Load, edited through frmOptions, read by Build and
    ''' saved in OnClosing.
    ''' </summary>
    Dim fntDescription As System.Drawing.Font
    Dim cBackground As Color
    Dim cTextBackground As Color
    Dim cForeground As Color
    Dim strAlignment As String
    Dim iBorderWidth As Integer

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iColumn As Integer

        For Each iColumn In New Integer() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20}
            ' The items are boxed Integers, so the stored column count is converted to Integer
            ' below so that it can match one of them.
            cbColumns.Items.Add(iColumn)
        Next

        ' Load sessions settings
        tbDescription.Text = CType(RegistryData.GetValue("Description", ""), String)
        cbColumns.SelectedItem = CType(RegistryData.GetValue("Columns", "2"), Integer)
        ' Setting Value throws if the stored number lies outside the trackbar's Minimum to Maximum
        ' range.
        tbarQuality.Value = CType(RegistryData.GetValue("Quality", 75), Integer)
        tbarScale.Value = CType(RegistryData.GetValue("Scale", 100), Integer)
        tbOutputPath.Text = CType(RegistryData.GetValue("Output path", Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Untitled.jpg")), String)

        Me.Text = Application.ProductName & " " & Application.ProductVersion.Substring(0, Application.ProductVersion.LastIndexOf(".")) & " • by Meldevio_"

        Dim strFontName As String = CStr(RegistryData.GetValue("Font name", "Arial"))
        Dim sngFontSize As Single = CSng(RegistryData.GetValue("Font size", 24))
        Dim strFontStyle As String = CStr(RegistryData.GetValue("Font style", "1"))
        ' Enum.Parse accepts either the style name or its numeric text. The default "1" parses to
        ' FontStyle.Bold.
        Dim fntStyle As FontStyle = CType([Enum].Parse(GetType(FontStyle), strFontStyle), FontStyle)

        ' If the Font constructor rejects the stored values, for example a size of zero or less,
        ' the caption falls back to Arial 12 bold.
        Try
            fntDescription = New Font(strFontName, sngFontSize, fntStyle)
        Catch ex As Exception
            fntDescription = New Font("Arial", 12, FontStyle.Bold)
        End Try

        ' Colours are stored as ARGB integers.
        cBackground = Color.FromArgb(CInt(RegistryData.GetValue("Background color", Color.Black.ToArgb)))
        cTextBackground = Color.FromArgb(CInt(RegistryData.GetValue("Text background color", Color.Black.ToArgb)))
        cForeground = Color.FromArgb(CInt(RegistryData.GetValue("Foreground color", Color.White.ToArgb)))

        strAlignment = CStr(RegistryData.GetValue("Alignment", "Left"))
        iBorderWidth = CInt(RegistryData.GetValue("Border Width", 2))
    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Delete removes an entry only while lbFiles has focus, so Delete typed in the text boxes
        ' edits text as usual.
        If e.KeyCode = Keys.Delete Then
            If lbFiles.Focused Then
                DeleteListboxItem(Me.lbFiles.SelectedIndex)
            End If
        End If
    End Sub

    Private Sub btBuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBuild.Click
        ' Run the build on the form's own thread, once the click has been handled
        BeginInvoke(New System.Threading.WaitCallback(AddressOf Build), New Object() {Nothing})
    End Sub

    ''' <summary>
    ''' The state argument is never read. It exists only to match the WaitCallback signature that
    ''' BeginInvoke is given.
    ''' </summary>
    Private Sub Build(ByVal state As Object)
        ' This sub performs the actual image assembly
        Dim iImageWidth As Integer
        Dim iImageHeight As Integer

        ' The controls stay disabled until SetStatus(True) runs, either at the successful end or
        ' at Exit_Build. For that reason every early way out jumps to Exit_Build instead of
        ' leaving the Sub directly.
        SetStatus(False)

        tbOutputPath.Text = tbOutputPath.Text.Trim
        ' The checks run in order, and the first failure shows its message and drops to
        ' Exit_Build. The build itself runs only when the output file does not exist yet, or when
        ' the user did not answer No to replacing it.
        If lbFiles.Items.Count = 0 Then
            MessageBox.Show("Input is missing.", "Build failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf tbOutputPath.Text.Length = 0 Then
            MessageBox.Show("Output path is missing.", "Build failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf Not (tbOutputPath.Text.ToLower.EndsWith(".jpg") Or tbOutputPath.Text.ToLower.EndsWith(".bmp")) Then
            MessageBox.Show("File name must end with "".jpg"" or "".bmp"".", "Build failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf Not File.Exists(tbOutputPath.Text) OrElse MessageBox.Show(tbOutputPath.Text & " already exists." & vbCrLf & _
        "Do you want to replace it?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.No Then

            sbp1.Text = "Loading images..."

            Dim alImages As New ArrayList

            Dim strFilename As String
            For Each strFilename In lbFiles.Items
                Try
                    Dim orgImage As Bitmap = CType(Bitmap.FromFile(strFilename), Bitmap)
                    ' Images larger than 20 pixels in both directions lose a 3-pixel margin on
                    ' every side, so 100x80 becomes 94x74. Smaller images are used whole.
                    If orgImage.Width > 20 And orgImage.Height > 20 Then
                        Dim clip As Bitmap = orgImage.Clone(New Rectangle(3, 3, orgImage.Width - 6, orgImage.Height - 6), orgImage.PixelFormat)
                        orgImage.Dispose()

                        orgImage = clip
                    End If

                    ' Resize
                    Dim newImage As New Bitmap(orgImage, CType(Math.Round(orgImage.Width * tbarScale.Value / 100, 0), Integer), CType(Math.Round(orgImage.Height * tbarScale.Value / 100, 0), Integer))

                    ' Scale is a percentage: at 50, a 94x74 clip becomes 47x37. The new Bitmap is
                    ' a separate copy, so the source can be disposed next.
                    alImages.Add(newImage)
                    ' Disposing also releases the lock that FromFile keeps on the source file.
                    orgImage.Dispose()
                Catch ex As Exception
                    ' Bitmaps already loaded are disposed before leaving, so a failure part way
                    ' through the list leaves none of them behind.
                    MessageBox.Show(strFilename & " could not be opened.", "Build failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    For Each bmpImage As Bitmap In alImages
                        bmpImage.Dispose()
                    Next
                    GoTo Exit_Build
                End Try
            Next

            Dim iTotalImageWidth As Integer = 0
            Dim iTotalImageHeight As Integer = 0
            Dim iColumns As Integer
            Dim iRows As Integer
            Dim iRow As Integer
            Dim iColumn As Integer
            Dim iRowHeights() As Integer
            Dim iColumnWidths() As Integer

            ' There are never more columns than images. With 3 images and 5 columns chosen, the
            ' grid has 3 columns and 1 row.
            iColumns = CInt(Math.Min(cbColumns.SelectedItem, alImages.Count))
            ' For example, 7 images in 3 columns give Ceiling(7/3) = 3 rows, and the last row
            ' holds one image.
            iRows = CInt(Math.Ceiling(alImages.Count / iColumns))
            ReDim iRowHeights(iRows - 1)
            ReDim iColumnWidths(iColumns - 1)

            ' Each row is as tall as its tallest image and each column as wide as its widest
            ' image, so pictures of mixed sizes still line up in a grid.
            For i As Integer = 0 To alImages.Count - 1
                iRow = i \ iColumns
                iColumn = i Mod iColumns
                iRowHeights(iRow) = Math.Max(iRowHeights(iRow), CType(alImages(i), Bitmap).Height)
                iColumnWidths(iColumn) = Math.Max(iColumnWidths(iColumn), CType(alImages(i), Bitmap).Width)
            Next

            For i As Integer = 0 To iColumns - 1
                iTotalImageWidth += iColumnWidths(i)
            Next

            For i As Integer = 0 To iRows - 1
                iTotalImageHeight += iRowHeights(i)
            Next

            ' One border strip is added between the columns and rows and on each outer side.
            ' Columns 100 and 120 wide with border 2 give a width of 220 + 3*2 = 226.
            Dim bmpFinal As New Bitmap(iTotalImageWidth + (iColumns + 1) * iBorderWidth, iTotalImageHeight + (iRows + 1) * iBorderWidth)
            Dim g As Graphics = Graphics.FromImage(bmpFinal)
            g.FillRectangle(New SolidBrush(cBackground), 0, 0, bmpFinal.Width, bmpFinal.Height)
            Dim p As New Pen(cForeground, iBorderWidth)
            ' The pen is centred on its path, so the path is set in by half the width. Border 3
            ' gives a floor position of 1 and a ceiling position of 2; border 2 gives 1 and 1.
            Dim iBorderFloorPosition As Integer = CInt(Math.Floor(iBorderWidth / 2))
            Dim iBorderCeilingPosition As Integer = CInt(Math.Ceiling(iBorderWidth / 2))

            ' The outline runs around the canvas and back to its starting corner. The sixth point,
            ' one pixel to the right, adds a short last segment at that corner.
            Dim pts() As Point = New Point() {New Point(iBorderFloorPosition, iBorderFloorPosition), New Point(bmpFinal.Width - iBorderCeilingPosition, iBorderFloorPosition), New Point(bmpFinal.Width - iBorderCeilingPosition, bmpFinal.Height - iBorderCeilingPosition), New Point(iBorderFloorPosition, bmpFinal.Height - iBorderCeilingPosition), New Point(iBorderFloorPosition, iBorderFloorPosition), New Point(iBorderFloorPosition + 1, iBorderFloorPosition)}

            ' A zero-width GDI+ pen still draws a one-pixel line, so nothing is stroked when the
            ' border width is 0.
            If iBorderWidth > 0 Then g.DrawLines(p, pts)

            Dim iCurX As Integer
            Dim iCurY As Integer

            sbp1.Text = "Building..."
            ' iCurX and iCurY carry over from one iteration to the next, so the images must be
            ' visited in index order. With border 2 and columns 100 and 120, column 0 starts at
            ' x=2 and column 1 at x=2+100+2=104.
            For i As Integer = 0 To alImages.Count - 1
                iRow = i \ iColumns
                iColumn = i Mod iColumns
                iImageWidth = CType(alImages(i), Bitmap).Width
                iImageHeight = CType(alImages(i), Bitmap).Height

                ' Calculate where to draw the image
                If iColumn = 0 Then
                    iCurX = iBorderWidth
                Else
                    iCurX += iColumnWidths(iColumn - 1) + iBorderWidth
                End If

                If iRow = 0 And iColumn = 0 Then
                    iCurY = iBorderWidth
                End If

                If iColumn = 0 And iRow > 0 Then
                    iCurY += iRowHeights(iRow - 1) + iBorderWidth
                End If

                ' Each separator spans the whole canvas. Row separators are drawn at the first
                ' cell of each later row, and column separators along the first row. Each one is
                ' centred in the border gap just above or to the left of its cell.
                If (iColumn = 0) And (iRow > 0) And (iBorderWidth > 0) Then
                    g.DrawLine(p, iBorderFloorPosition, iCurY - iBorderCeilingPosition, bmpFinal.Width - iBorderCeilingPosition, iCurY - iBorderCeilingPosition)
                End If

                If (iRow = 0) And (iColumn > 0) And (iBorderWidth > 0) Then
                    g.DrawLine(p, iCurX - iBorderCeilingPosition, iBorderFloorPosition, iCurX - iBorderCeilingPosition, bmpFinal.Height - iBorderCeilingPosition)
                End If

                ' The image is centred in its cell: an 80-pixel image in a 120-pixel column gets
                ' xc = 20. Integer division puts any odd leftover pixel on the right or bottom.
                Dim xc As Integer = (iColumnWidths(iColumn) - iImageWidth) \ 2
                Dim yc As Integer = (iRowHeights(iRow) - iImageHeight) \ 2

                ' Draw the image in proper location
                g.DrawImage(alImages(i), iCurX + xc, iCurY + yc, iImageWidth, iImageHeight)
            Next
            p.Dispose()

            ' The source bitmaps are no longer needed once they have been drawn onto bmpFinal.
            For Each bmpImage As Bitmap In alImages
                bmpImage.Dispose()
            Next

            ' The test uses the trimmed text, but the caption is drawn untrimmed, so leading
            ' spaces still show.
            If tbDescription.Text.Trim.Length > 0 Then
                Dim Description As String = tbDescription.Text
                Dim ptStrLocation As New PointF(0, 0)
                Dim sf As New StringFormat
                ' NoWrap keeps the caption on one line. The same StringFormat is used to measure
                ' and to draw, so the frame fits the drawn text.
                sf.FormatFlags = StringFormatFlags.FitBlackBox
                sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoClip
                sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap

                Dim size As SizeF = g.MeasureString(Description, fntDescription, ptStrLocation, sf)

                ' The caption frame is at least 1 pixel wide even with no grid border. The floor and
                ' ceiling positions are recomputed for it, since the grid no longer needs them.
                Dim iBorderSize As Integer = Math.Max(1, iBorderWidth)
                iBorderFloorPosition = CInt(Math.Floor(iBorderSize / 2))
                iBorderCeilingPosition = CInt(Math.Ceiling(iBorderSize / 2))
                ' The caption box sits 8 pixels below the top edge and, when aligned left, 8
                ' pixels from the left edge.
                Dim iLeftMargin As Integer = 8
                Dim iTopMargin As Integer = 8
                Dim iWidth As Integer = CInt(size.Width + iBorderSize * 2)
                Dim iHeight As Integer = CInt(size.Height + iBorderSize * 2)

                If strAlignment = "Center" Then
                    ' On a 400-pixel canvas with a 100-pixel box, Center gives 8 +
                    ' Round((400-100-16)/2) = 150, leaving 150 pixels on each side. Right gives 8
                    ' + 284 = 292, leaving 8 pixels on the right.
                    iLeftMargin += CInt(Math.Round((bmpFinal.Width - iWidth - iLeftMargin * 2) / 2, 0))
                ElseIf strAlignment = "Right" Then
                    iLeftMargin += bmpFinal.Width - iWidth - iLeftMargin * 2
                End If

                Dim p2 As New Pen(cForeground, iBorderSize)
                pts = New Point() {New Point(iLeftMargin + iBorderFloorPosition, iTopMargin + iBorderFloorPosition), New Point(iLeftMargin + iWidth - iBorderCeilingPosition, iTopMargin + iBorderFloorPosition), New Point(iLeftMargin + iWidth - iBorderCeilingPosition, iTopMargin + iHeight - iBorderCeilingPosition), New Point(iLeftMargin + iBorderFloorPosition, iTopMargin + iHeight - iBorderCeilingPosition), New Point(iLeftMargin + iBorderFloorPosition, iTopMargin + iBorderFloorPosition), New Point(iLeftMargin + iBorderFloorPosition + 1, iTopMargin + iBorderFloorPosition)}
                g.DrawLines(p2, pts)
                p2.Dispose()
                ' The fill is inset by the frame width, so it covers only the inside of the
                ' outline drawn just before it.
                g.FillRectangle(New SolidBrush(cTextBackground), iLeftMargin + iBorderSize, iTopMargin + iBorderSize, iWidth - iBorderSize * 2, iHeight - iBorderSize * 2)
                g.DrawString(Description, fntDescription, New SolidBrush(cForeground), New PointF(iLeftMargin + iBorderFloorPosition + 1, iTopMargin + iBorderFloorPosition + 1), sf)
            End If

            sbp1.Text = "Saving..."
            Try
                Dim encoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
                ' Quality is used only on the JPEG path. BMP is saved with no encoder parameters.
                encoderParameters.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CType(tbarQuality.Value, Long))
                If tbOutputPath.Text.ToLower.EndsWith(".bmp") Then
                    bmpFinal.Save(tbOutputPath.Text, System.Drawing.Imaging.ImageFormat.Bmp)
                Else
                    bmpFinal.Save(tbOutputPath.Text, GetEncoderInfo("image/jpeg"), encoderParameters)
                End If
            Catch ex As Exception
                ' If saving fails, the Graphics and the canvas are released here, and Exit_Build
                ' clears the status text.
                MessageBox.Show("File could not be saved.", "Build failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                g.Dispose()
                bmpFinal.Dispose()
                GoTo Exit_Build
            End Try

            g.Dispose()
            ' The size is read from the saved file and shown in whole kilobytes, so 153600 bytes
            ' appears as 150 kB.
            Dim finfo As New System.IO.FileInfo(tbOutputPath.Text)
            sbp1.Text = "Complete! (" & bmpFinal.Width & "x" & bmpFinal.Height & ", " & Math.Round(finfo.Length / 1024, 0) & " kB)"
            bmpFinal.Dispose()

            SetStatus(True)
            ' Open becomes available only after a successful save. Any edit of the output path
            ' disables it again.
            btOpen.Enabled = True
            Exit Sub
        End If

' Every failed check and both GoTo jumps end here. This re-enables the controls and clears the
' status text.
Exit_Build:
        SetStatus(True)
        sbp1.Text = ""
    End Sub

    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click
        If sfdOutput.ShowDialog() = DialogResult.OK Then
            tbOutputPath.Text = sfdOutput.FileName
        End If
    End Sub

    Private Sub btFileAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFileAdd.Click
        ' The last used folder is offered only if it still exists.
        If Directory.Exists(CType(RegistryData.GetValue("Last directory", ""), String)) Then ofdInput.InitialDirectory = CType(RegistryData.GetValue("Last directory", ""), String)
        If ofdInput.ShowDialog() = DialogResult.OK Then
            ' Add the new files in an alpha sorted ArrayList
            Dim strNewItems As ArrayList = New ArrayList
            Dim strFilename As String
            For Each strFilename In ofdInput.FileNames
                strNewItems.Add(strFilename)
            Next

            ' Sort the names the user entered
            strNewItems.Sort()

            ' now add them only if they don't already exist in the list
            Dim strOne As String
            For Each strOne In strNewItems
                ' Contains compares the strings exactly, so the same path in different letter case
                ' is added again.
                If Not lbFiles.Items.Contains(strOne) Then
                    lbFiles.Items.Add(strOne)
                End If
            Next

            ' FileName is the first selected file, and its folder is remembered for the next
            ' dialog.
            RegistryData.SetValue("Last directory", Path.GetDirectoryName(ofdInput.FileName))

            UpdateListboxExtent()
        End If
    End Sub

    Private Sub btFileRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFileRemove.Click
        DeleteListboxItem(lbFiles.SelectedIndex)
    End Sub

    ''' <summary>
    ''' An out-of-range index, including the -1 given when nothing is selected, removes nothing but
    ''' still refreshes the label. With 3 items, removing index 2 moves the selection to index 1.
    ''' Removing the only item sets the index to -1, which clears the selection.
    ''' </summary>
    Private Sub DeleteListboxItem(ByVal iIndex As Integer)
        If iIndex > -1 AndAlso iIndex < lbFiles.Items.Count Then
            lbFiles.Items.RemoveAt(iIndex)

            ' Select the previous item in the list if applicable.
            If iIndex = lbFiles.Items.Count Then iIndex -= 1
            lbFiles.SelectedIndex = iIndex
        End If

        UpdateListboxExtent()
    End Sub

    ''' <summary>
    ''' Every entry is measured with the list's font, so the horizontal scroll width fits the
    ''' longest path. The file count label is refreshed at the same time.
    ''' </summary>
    Private Sub UpdateListboxExtent()
        Dim g As Graphics = lbFiles.CreateGraphics
        Dim dblLargest As Double = 0
        Dim dblCurrent As Double

        For i As Integer = 0 To lbFiles.Items.Count - 1
            dblCurrent = g.MeasureString(lbFiles.Items(i).ToString, lbFiles.Font).Width
            If dblCurrent > dblLargest Then dblLargest = dblCurrent
        Next
        g.Dispose()
        lbFiles.HorizontalExtent = CInt(dblLargest)

        lblRowCount.Text = "Files: " & lbFiles.Items.Count
    End Sub

    Private Sub btSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSort.Click
        ' Turning Sorted on sorts the current items once. Turning it off keeps that order while
        ' letting later additions go to the end.
        lbFiles.Sorted = True
        lbFiles.Sorted = False
    End Sub

    Private Sub btFileClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFileClear.Click
        lbFiles.Items.Clear()

        UpdateListboxExtent()
    End Sub

    ''' <summary>
    ''' Returns the first installed encoder whose MIME type matches exactly, or Nothing if there is
    ''' none.
    ''' </summary>
    Private Function GetEncoderInfo(ByVal strMimeType As String) As System.Drawing.Imaging.ImageCodecInfo
        Dim arrICI As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders
        Dim intC As Integer
        For intC = 0 To arrICI.Length - 1
            If arrICI(intC).MimeType = strMimeType Then
                Return arrICI(intC)
            End If
        Next intC
        Return Nothing
    End Function

    Private Sub tbarQuality_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarQuality.ValueChanged
        lblQualityValue.Text = CStr(tbarQuality.Value)
    End Sub

    Private Sub tbarScale_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarScale.ValueChanged
        lblScaleValue.Text = CStr(tbarScale.Value) & "%"
    End Sub


    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        RegistryData.SetValue("Description", tbDescription.Text)
        RegistryData.SetValue("Alignment", strAlignment)
        RegistryData.SetValue("Border Width", iBorderWidth)
        RegistryData.SetValue("Columns", cbColumns.SelectedItem)
        ' CType on Tag is True only when a non-zero quality was set aside for a .bmp path. In that
        ' case the set-aside value is saved instead of the forced 100.
        RegistryData.SetValue("Quality", IIf(CType(tbarQuality.Tag, Boolean), tbarQuality.Tag, tbarQuality.Value))
        RegistryData.SetValue("Scale", tbarScale.Value)
        RegistryData.SetValue("Output path", tbOutputPath.Text)

        RegistryData.SetValue("Font name", fntDescription.Name)
        RegistryData.SetValue("Font style", fntDescription.Style)
        RegistryData.SetValue("Font size", fntDescription.SizeInPoints)
        RegistryData.SetValue("Background color", cBackground.ToArgb)
        RegistryData.SetValue("Text background color", cTextBackground.ToArgb)
        RegistryData.SetValue("Foreground color", cForeground.ToArgb)

    End Sub

    ''' <summary>
    ''' The output path box, the Browse button and the Open button are not in this list, so they
    ''' stay usable while a build runs.
    ''' </summary>
    Private Sub SetStatus(ByVal blnState As Boolean)
        btBuild.Enabled = blnState
        btFileAdd.Enabled = blnState
        btFileRemove.Enabled = blnState
        btFileClear.Enabled = blnState
        btSort.Enabled = blnState
        btUnsort.Enabled = blnState
        btClear.Enabled = blnState
        btOptions.Enabled = blnState
        lbFiles.Enabled = blnState
    End Sub

    Private Sub btOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpen.Click
        If File.Exists(tbOutputPath.Text) Then
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' On Unix the path goes to xdg-open, quoted so that spaces survive. Elsewhere
                ' Process.Start opens the file with the program associated with it.
                System.Diagnostics.Process.Start("xdg-open", """" & tbOutputPath.Text & """")
            Else
                System.Diagnostics.Process.Start(tbOutputPath.Text)
            End If
        End If
    End Sub

    Private Sub tbOutputPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOutputPath.TextChanged
        btOpen.Enabled = False
        ' BMP has no quality setting, so the slider is disabled while the path ends in .bmp.
        tbarQuality.Enabled = Not tbOutputPath.Text.Trim.ToLower.EndsWith(".bmp")
        ' Switching to .bmp stores the current quality in Tag, unless one is stored already, and
        ' forces 100. A later non-.bmp name restores it when Tag holds a non-zero value, and
        ' empties Tag.
        If tbOutputPath.Text.Trim.ToLower.EndsWith(".bmp") Then
            If Not CType(tbarQuality.Tag, Boolean) Then tbarQuality.Tag = tbarQuality.Value
            lblQualityValue.Text = "100"
            tbarQuality.Value = 100
        ElseIf CType(tbarQuality.Tag, Boolean) Then
            tbarQuality.Value = CType(tbarQuality.Tag, Integer)
            tbarQuality.Tag = Nothing
        End If
    End Sub

    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        tbDescription.Text = ""
    End Sub

    Private Sub btOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOptions.Click
        Dim dr As DialogResult

        ' The dialog gets the current values, and they are copied back only on OK, so Cancel
        ' changes nothing. The new values take effect at the next Build and are saved in
        ' OnClosing.
        Dim options As frmOptions = New frmOptions(fntDescription, cBackground, cTextBackground, cForeground, strAlignment, iBorderWidth)
        dr = options.ShowDialog()

        If dr = DialogResult.OK Then
            fntDescription = options.fntDescription
            cBackground = options.cBackground
            cTextBackground = options.cTextBackground
            cForeground = options.cForeground
            strAlignment = options.strAlignment
            iBorderWidth = options.iBorderWidth
        End If
    End Sub

    Private Sub btUnsort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUnsort.Click
        ' Each file gets a random Double key. The While loop redraws any key already taken, so Add
        ' never fails on a duplicate. Reading the entries back in the Hashtable's enumeration
        ' order, which follows the key hashes rather than the order of insertion, refills the list
        ' in a scrambled order.
        Dim h As New Hashtable(CType(lbFiles.Items.Count * 1.5, Int32))
        Dim r As New Random
        Dim d As Double
        Dim sItem As String

        For Each sItem In lbFiles.Items
            d = r.NextDouble()
            While h.ContainsKey(d)
                d = r.NextDouble()
            End While
            h.Add(d, sItem)
        Next

        lbFiles.Items.Clear()

        For Each sItem In h.Values
            lbFiles.Items.Add(sItem)
        Next
    End Sub
End Class
