<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test drives a real frmMain through Ui, on a thread with its own message loop, and checks
''' what a user would see. The assembly attribute runs the tests one at a time because they share
''' the settings key that Ui.Run deletes, folders under the home folder, and the real mouse and
''' keyboard that xdotool moves.
''' </summary>
Public Class FrmMainTests

    ''' <summary>
    ''' Ui.Folder creates its folders here too, and the form's default output path is Untitled.jpg
    ''' in this folder.
    ''' </summary>
    ReadOnly Personal As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

    <Fact>
    Sub StartShowsTitleAndDefaultsAndBuildsToTheDefaultPath()
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("start")
                   Dim target = Path.Combine(Personal, "Untitled.jpg")
                   ' Deleting the file first means the later File.Exists check can only pass if
                   ' this build wrote it.
                   File.Delete(target)
                   Dim f = Ui.Start()
                   Assert.Equal("PicJoiner 1.0 • by Meldevio_", f.Text)
                   ' Ui.Run has just deleted the saved settings, so these are the values the form
                   ' starts with when nothing is stored.
                   Assert.Equal("", Ui.Find(Of TextBox)(f, "tbDescription").Text)
                   Assert.Equal(2, Ui.Find(Of ComboBox)(f, "cbColumns").SelectedItem)
                   Assert.Equal("75", Ui.Find(Of Label)(f, "lblQualityValue").Text)
                   Assert.Equal("100%", Ui.Find(Of Label)(f, "lblScaleValue").Text)
                   Assert.Equal(target, Ui.Find(Of TextBox)(f, "tbOutputPath").Text)

                   Ui.AddFiles(f, dir, "a.bmp")
                   Ui.Build(f)
                   ' a.bmp is 200x150 and is clipped to 194x144, as the build test shows. The
                   ' default border of 2 on each side gives 194+2*2=198 by 144+2*2=148.
                   Assert.StartsWith("Complete! (198x148, ", Ui.Status(f))
                   Assert.True(File.Exists(target))
               End Sub)
    End Sub

    <Fact>
    Sub ClosingSavesTheSettingsAndTheNextStartRestoresThem()
        Ui.Run(Sub()
                   Dim out = Path.Combine(Ui.Folder("restore"), "out.jpg")
                   Dim f = Ui.Start()
                   Ui.Find(Of TextBox)(f, "tbDescription").Text = "Holiday"
                   Ui.Find(Of ComboBox)(f, "cbColumns").SelectedItem = 5
                   Ui.Find(Of TrackBar)(f, "tbarQuality").Value = 40
                   Ui.Find(Of TrackBar)(f, "tbarScale").Value = 60
                   Ui.Find(Of TextBox)(f, "tbOutputPath").Text = out
                   ' The options window is modal, so its answer is armed before Press. The timer
                   ' hands it the window once it is open, and Press returns only after OK has
                   ' closed it.
                   Ui.OnDialog(Sub(o)
                                   Ui.Find(Of ComboBox)(o, "cbAlignment").SelectedItem = "Center"
                                   Ui.Find(Of ComboBox)(o, "cbBorderWidth").SelectedItem = 3
                                   Ui.ButtonOf(o, "OK").PerformClick()
                               End Sub)
                   Ui.Press(f, "btOptions")
                   ' Closing the form is what stores these values, and the next Ui.Start reads
                   ' them back without the key being cleared again.
                   f.Close()

                   f = Ui.Start()
                   Assert.Equal("Holiday", Ui.Find(Of TextBox)(f, "tbDescription").Text)
                   Assert.Equal(5, Ui.Find(Of ComboBox)(f, "cbColumns").SelectedItem)
                   Assert.Equal("40", Ui.Find(Of Label)(f, "lblQualityValue").Text)
                   Assert.Equal("60%", Ui.Find(Of Label)(f, "lblScaleValue").Text)
                   Assert.Equal(out, Ui.Find(Of TextBox)(f, "tbOutputPath").Text)
                   ' The options window is opened again and cancelled, so its fields are read as
                   ' restored, with nothing changed in this visit.
                   Dim shown As PicJoiner.frmOptions = Nothing
                   Ui.OnDialog(Sub(o)
                                   shown = CType(o, PicJoiner.frmOptions)
                                   Ui.ButtonOf(o, "Cancel").PerformClick()
                               End Sub)
                   Ui.Press(f, "btOptions")
                   Assert.Equal("Center", shown.strAlignment)
                   Assert.Equal(3, shown.iBorderWidth)
                   ' The font and foreground were never touched, so Bold 24 and white are the
                   ' values a fresh start gives, kept through the restore.
                   Assert.Equal(FontStyle.Bold, shown.fntDescription.Style)
                   Assert.Equal(24, shown.fntDescription.SizeInPoints)
                   Assert.Equal(Color.White.ToArgb, shown.cForeground.ToArgb)
               End Sub)
    End Sub

    <Fact>
    Sub AddSortsTheChosenFilesSkipsListedOnesAndOpensTheirFolderNextTime()
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("add")
                   Dim f = Ui.Start()
                   Ui.AddFiles(f, dir, "d.bmp", "b.bmp")
                   Ui.AddFiles(f, dir, "c.bmp", "b.bmp", "a.bmp")
                   ' Each batch is sorted before it is added, and names already listed are
                   ' dropped. So d,b becomes b,d; then c,b,a sorts to a,b,c, b is skipped, and a,c
                   ' follow, giving b,d,a,c.
                   Assert.Equal("b,d,a,c", Ui.Listed(f))
                   Assert.Equal("Files: 4", Ui.Find(Of Label)(f, "lblRowCount").Text)

                   Dim lookIn As String = Nothing
                   ' The dialog is cancelled at once. Only the folder it starts in is read, and
                   ' that must be the folder the last files came from.
                   Ui.OnDialog(Sub(d)
                                   lookIn = d.Controls.OfType(Of ComboBox).First(Function(c) c.GetType().Name = "DirComboBox").Text
                                   Ui.ButtonOf(d, "Cancel").PerformClick()
                               End Sub)
                   Ui.Press(f, "btFileAdd")
                   Assert.Equal("add", lookIn)
               End Sub)
    End Sub

    <Fact>
    Sub SortUnsortAndClearReorderAndEmptyTheList()
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("order")
                   Dim f = Ui.Start()
                   Ui.AddFiles(f, dir, "c.bmp", "d.bmp")
                   Ui.AddFiles(f, dir, "a.bmp", "b.bmp")
                   ' Adding keeps the batch order, so the list becomes a,b,c,d only when Sort is
                   ' pressed.
                   Assert.Equal("c,d,a,b", Ui.Listed(f))
                   Ui.Press(f, "btSort")
                   Assert.Equal("a,b,c,d", Ui.Listed(f))

                   ' Unsort shuffles, so a single press may repeat an order by chance. Over 20
                   ' presses at least two orders must differ, and each must still hold the same
                   ' four files.
                   Dim orders As New HashSet(Of String)
                   For i = 1 To 20
                       Ui.Press(f, "btUnsort")
                       orders.Add(Ui.Listed(f))
                   Next
                   Assert.True(orders.Count > 1)
                   Assert.All(orders, Sub(o) Assert.Equal("a,b,c,d", String.Join(",", o.Split(","c).OrderBy(Function(s) s))))

                   Ui.Press(f, "btFileClear")
                   Assert.Equal("", Ui.Listed(f))
                   Assert.Equal("Files: 0", Ui.Find(Of Label)(f, "lblRowCount").Text)
               End Sub)
    End Sub

    <Fact>
    Sub AClickSelectsARowThatRemoveAndDeleteThenTakeAway()
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("remove")
                   Dim f = Ui.Start()
                   Dim list = Ui.Find(Of ListBox)(f, "lbFiles")
                   Ui.AddFiles(f, dir, "a.bmp", "b.bmp", "c.bmp", "d.bmp")
                   ' With no row selected, Remove leaves the list as it was.
                   Ui.Press(f, "btFileRemove")
                   Assert.Equal("a,b,c,d", Ui.Listed(f))

                   Ui.ClickAt(list, list.GetItemRectangle(1))
                   Assert.Equal(1, list.SelectedIndex)
                   ' Removing b at index 1 leaves the selection on the same index, which now holds
                   ' c.
                   Ui.Press(f, "btFileRemove")
                   Assert.Equal("a,c,d", Ui.Listed(f))
                   Assert.Equal("c", Path.GetFileNameWithoutExtension(CStr(list.SelectedItem)))
                   Assert.Equal("Files: 3", Ui.Find(Of Label)(f, "lblRowCount").Text)

                   ' Clicking index 2 selects d, the last row. Delete on the focused list removes
                   ' it, and the selection falls back to c, now the last row.
                   Ui.ClickAt(list, list.GetItemRectangle(2))
                   Ui.Xdotool("key", "Delete")
                   Assert.Equal("a,c", Ui.Listed(f))
                   Assert.Equal("c", Path.GetFileNameWithoutExtension(CStr(list.SelectedItem)))
                   Assert.Equal("Files: 2", Ui.Find(Of Label)(f, "lblRowCount").Text)

                   ' With the description box focused, Delete must act on its text and leave the
                   ' list alone.
                   Ui.ClickAt(Ui.Find(Of TextBox)(f, "tbDescription"))
                   Ui.Xdotool("key", "Delete")
                   Assert.Equal("a,c", Ui.Listed(f))
               End Sub)
    End Sub

    <Fact>
    Sub DraggingARowMovesItWhereItIsDropped()
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("drag")
                   Dim f = Ui.Start()
                   Dim list = Ui.Find(Of ListBox)(f, "lbFiles")
                   Ui.AddFiles(f, dir, "a.bmp", "b.bmp", "c.bmp", "d.bmp")
                   ' The drag is played as xdotool steps: press at from, make ten short moves each
                   ' a tenth of the way (with \ keeping the coordinates whole), then pause and
                   ' release.
                   Dim drag = Sub(from As Point, onto As Point)
                                  Dim moves As New List(Of Object) From {"mousemove", from.X, from.Y, "mousedown", "1"}
                                  For i = 1 To 10
                                      moves.AddRange({"sleep", "0.05", "mousemove", from.X + (onto.X - from.X) * i \ 10, from.Y + (onto.Y - from.Y) * i \ 10})
                                  Next
                                  moves.AddRange({"sleep", "0.2", "mouseup", "1"})
                                  Ui.Xdotool(moves.ToArray())
                              End Sub
                   drag(Ui.Centre(list, list.GetItemRectangle(0)), Ui.Centre(list, list.GetItemRectangle(3)))
                   ' a, dropped on d's row, lands in front of d, giving b,c,a,d.
                   Assert.Equal("b,c,a,d", Ui.Listed(f))

                   ' A file name dragged in from another window lands in the emptied list.
                   Ui.Press(f, "btFileClear")
                   ' A second window to the right of the form. Its MouseDown starts a drag that
                   ' holds the full path of c.bmp as text, with copy or move allowed.
                   Dim source As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(f.Right + 20, f.Top, 200, 100)}
                   AddHandler source.MouseDown, Sub() source.DoDragDrop(Path.Combine(dir, "c.bmp"), DragDropEffects.Copy Or DragDropEffects.Move)
                   source.Show()
                   Ui.Pump()
                   drag(Ui.Centre(source), Ui.Centre(list))
                   Assert.Equal("c", Ui.Listed(f))
               End Sub)
    End Sub

    <Fact>
    Sub BuildJoinsTheImagesInAGridAndSavesBmpOrJpeg()
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("build")
                   Dim f = Ui.Start()
                   Dim path = Ui.Find(Of TextBox)(f, "tbOutputPath")
                   Ui.AddFiles(f, dir, "a.bmp", "b.bmp", "c.bmp", "d.bmp")
                   path.Text = IO.Path.Combine(dir, "out.bmp")
                   Ui.Build(f)
                   ' Each column is as wide as its widest clipped image and each row as tall as
                   ' its tallest. a 194x144 and c 84x84 share column 0; b 114x154 and d 10x10
                   ' share column 1. That gives 194+114+3*2=314 wide and 154+84+3*2=244 high.
                   Assert.Matches("^Complete! \(314x244, \d+ kB\)$", Ui.Status(f))
                   Assert.True(Ui.Find(Of Button)(f, "btOpen").Enabled)
                   Using bmp As New Bitmap(path.Text)
                       Assert.Equal(New Size(314, 244), bmp.Size)
                       ' Borders of width 2 in white round the grid and between its cells.
                       Assert.Equal(Color.White.ToArgb, bmp.GetPixel(0, 0).ToArgb)
                       ' Column 0 spans x 2 to 195, so x=197 lies in the border between columns.
                       ' Row 0 spans y 2 to 155, so y=157 lies in the border between rows.
                       Assert.Equal(Color.White.ToArgb, bmp.GetPixel(197, 100).ToArgb)
                       Assert.Equal(Color.White.ToArgb, bmp.GetPixel(100, 157).ToArgb)
                       ' a, 194x144 once clipped, sits centred in its 194x154 cell on black.
                       Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(100, 6).ToArgb)
                       Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(100, 7).ToArgb)
                       Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(2, 150).ToArgb)
                       ' d, 10x10 and kept whole, sits centred in its 114x84 cell.
                       Assert.Equal(Color.Yellow.ToArgb, bmp.GetPixel(250, 195).ToArgb)
                       Assert.Equal(Color.Yellow.ToArgb, bmp.GetPixel(259, 204).ToArgb)
                       Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(260, 204).ToArgb)
                   End Using

                   Ui.Find(Of TrackBar)(f, "tbarScale").Value = 50
                   Ui.Find(Of ComboBox)(f, "cbColumns").SelectedItem = 5
                   Dim sizes As New List(Of Long)
                   For Each quality In {10, 90}
                       path.Text = IO.Path.Combine(dir, "out" & quality & ".jpg")
                       Ui.Find(Of TrackBar)(f, "tbarQuality").Value = quality
                       Ui.Build(f)
                       Using jpg As Image = Image.FromFile(path.Text)
                           Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, jpg.RawFormat.Guid)
                           ' At 50% the clipped widths 194, 114, 84 and 10 become 97, 57, 42 and
                           ' 5. The five borders keep their width of 2, and the single row is b's
                           ' 154/2=77 high plus two borders.
                           Assert.Equal(New Size(97 + 57 + 42 + 5 + 5 * 2, 77 + 2 * 2), jpg.Size)
                       End Using
                       sizes.Add(New FileInfo(path.Text).Length)
                   Next
                   ' At the same pixel size, quality 10 must give a smaller file than quality 90.
                   Assert.True(sizes(0) < sizes(1))
               End Sub)
    End Sub

    <Fact>
    Sub BuildStopsWithAMessageOnEachErrorAndGivesTheControlsBack()
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("errors")
                   Dim f = Ui.Start()
                   Dim path = Ui.Find(Of TextBox)(f, "tbOutputPath")
                   ' Each error shows a modal message box, so its answer is armed before Build.
                   ' Afterwards the status must be empty and Build enabled again.
                   Dim expect = Sub(message As String)
                                    Dim shown = Ui.OnMessage("OK")
                                    Ui.Build(f)
                                    Assert.Equal(message, shown())
                                    Assert.Equal("", Ui.Status(f))
                                    Assert.True(Ui.Find(Of Button)(f, "btBuild").Enabled)
                                End Sub
                   ' Each step clears the previous error so the next check is reached: no files, a
                   ' blank path, a wrong extension, then a folder that does not exist.
                   expect("Input is missing.")
                   Ui.AddFiles(f, dir, "a.bmp")
                   path.Text = "  "
                   expect("Output path is missing.")
                   path.Text = IO.Path.Combine(dir, "out.png")
                   expect("File name must end with "".jpg"" or "".bmp"".")
                   path.Text = IO.Path.Combine(dir, "missing", "out.jpg")
                   expect("File could not be saved.")

                   path.Text = IO.Path.Combine(dir, "b.bmp")
                   ' b.bmp already exists. Answering No must leave it untouched, still at b's
                   ' 120x160.
                   Dim asked = Ui.OnMessage("No")
                   Ui.Build(f)
                   Assert.Equal(path.Text & " already exists." & vbCrLf & "Do you want to replace it?", asked())
                   Assert.Equal(New Size(120, 160), Image.FromFile(path.Text).Size)

                   Dim bad = IO.Path.Combine(dir, "bad.jpg")
                   ' A text file named as a JPEG makes opening fail, and no output may be written.
                   File.WriteAllText(bad, "not an image")
                   Ui.AddFiles(f, dir, "bad.jpg")
                   path.Text = IO.Path.Combine(dir, "out.jpg")
                   expect(bad & " could not be opened.")
                   Assert.False(File.Exists(path.Text))
               End Sub)
    End Sub

    <Fact>
    Sub OutputPathIsChosenWithTheSaveDialogAndBmpSetsQualityAside()
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("output")
                   Dim f = Ui.Start()
                   Dim quality = Ui.Find(Of TrackBar)(f, "tbarQuality")
                   quality.Value = 60
                   Assert.Equal("60", Ui.Find(Of Label)(f, "lblQualityValue").Text)
                   Ui.Find(Of TrackBar)(f, "tbarScale").Value = 30
                   Assert.Equal("30%", Ui.Find(Of Label)(f, "lblScaleValue").Text)

                   ' Choosing a .bmp name disables quality and shows 100. Choosing .jpg again
                   ' brings back the 60 set before.
                   Ui.OnFileDialog("Save", Path.Combine(dir, "out.bmp"))
                   Ui.Press(f, "btBrowse")
                   Assert.Equal(Path.Combine(dir, "out.bmp"), Ui.Find(Of TextBox)(f, "tbOutputPath").Text)
                   Assert.False(quality.Enabled)
                   Assert.Equal("100", Ui.Find(Of Label)(f, "lblQualityValue").Text)

                   Ui.OnFileDialog("Save", Path.Combine(dir, "out.jpg"))
                   Ui.Press(f, "btBrowse")
                   Assert.Equal(Path.Combine(dir, "out.jpg"), Ui.Find(Of TextBox)(f, "tbOutputPath").Text)
                   Assert.True(quality.Enabled)
                   Assert.Equal("60", Ui.Find(Of Label)(f, "lblQualityValue").Text)
               End Sub)
    End Sub

    <Fact>
    Sub ClearEmptiesTheDescription()
        Ui.Run(Sub()
                   Dim f = Ui.Start()
                   Ui.Find(Of TextBox)(f, "tbDescription").Text = "Summer"
                   Ui.Press(f, "btClear")
                   Assert.Equal("", Ui.Find(Of TextBox)(f, "tbDescription").Text)
               End Sub)
    End Sub

    <Fact>
    Sub OpenHandsTheBuiltPictureToTheDesktopsOpener()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("open")
                   Dim opened = Path.Combine(dir, "opened")
                   File.WriteAllText(Path.Combine(dir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" > '" & opened & "'" & vbLf)
                   Diagnostics.Process.Start("chmod", "+x " & Path.Combine(dir, "xdg-open")).WaitForExit()
                   Environment.SetEnvironmentVariable("PATH", dir & ":" & oldPath)

                   Dim f = Ui.Start()
                   Dim output = Ui.Find(Of TextBox)(f, "tbOutputPath")
                   output.Text = Path.Combine(dir, "my picture.jpg")
                   Ui.AddFiles(f, dir, "c.bmp")
                   Ui.Build(f)
                   Ui.Press(f, "btOpen")
                   ' The opener runs as a separate process, so the test waits until its file has
                   ' content.
                   Ui.WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllText(opened) <> "")
                   Assert.Equal(output.Text, File.ReadAllText(opened).TrimEnd())
                   Assert.True(f.Visible)

                   ' Once the output path no longer names the built file, Open is disabled.
                   output.Text = Path.Combine(dir, "other.jpg")
                   Assert.False(Ui.Find(Of Button)(f, "btOpen").Enabled)
               End Sub)
        ' Run returns only after its thread has ended, so PATH is put back once the test body is
        ' done.
        Environment.SetEnvironmentVariable("PATH", oldPath)
    End Sub
End Class
