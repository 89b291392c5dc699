''' <summary>
''' Checks that choices made in the options window change the next build. PickColour and the
''' font-size answer handle the dialogs that the options window opens; each is armed through
''' Ui.OnDialog before the button that opens it is pressed, since they are modal. After OK, a.bmp
''' and d.bmp are built with a caption, and pixels of the bitmap show the colours, border, font and
''' right alignment. A second visit that switches to Left and presses Cancel must leave the font and
''' the built pixels as before.
''' </summary>
Public Class FrmOptionsTests

    ' Clicks a base colour in the colour dialog that the button opens, presses OK, and gives back
    ' the colour the dialog showed.
    Function PickColour(options As Form, button As String, swatch As Integer) As Color
        Dim chosen As Color
        Ui.OnDialog(Sub(d)
                        ' The dialog's swatches are children of its BaseColorControl, and swatch
                        ' picks one of them by index.
                        Ui.ClickAt(d.Controls.Cast(Of Control).First(Function(c) c.GetType().Name = "BaseColorControl").Controls(swatch))
                        Dim value = Function(label As String)
                                        Dim l = d.Controls.OfType(Of Label).First(Function(c) c.Text = label)
                                        ' Each value comes from the text box on the label's row
                                        ' (within 8 pixels of its top) that sits nearest to its
                                        ' right.
                                        Return CInt(d.Controls.OfType(Of TextBox).Where(Function(t) Math.Abs(t.Top - l.Top) < 8 AndAlso t.Left > l.Left).OrderBy(Function(t) t.Left).First().Text)
                                    End Function
                        chosen = Color.FromArgb(value("Red:"), value("Green:"), value("Blue:"))
                        Ui.ButtonOf(d, "OK").PerformClick()
                    End Sub)
        Dim before = Ui.Find(Of PictureBox)(options, "pbSample").Image
        Ui.Press(options, button)
        ' The sample picture must be replaced after each colour choice.
        Assert.NotSame(before, Ui.Find(Of PictureBox)(options, "pbSample").Image)
        Return chosen
    End Function

    <Fact>
    Sub OptionsOkAppliesFontColoursAlignmentAndBorderToTheNextBuildAndCancelKeepsThem()
        Ui.Run(Sub()
                   Dim dir = Ui.Folder("options")
                   Dim f = Ui.Start()
                   Ui.AddFiles(f, dir, "a.bmp", "d.bmp")
                   Ui.Find(Of TextBox)(f, "tbDescription").Text = "Hi"
                   Dim output = Ui.Find(Of TextBox)(f, "tbOutputPath")
                   output.Text = Path.Combine(dir, "out.bmp")
                   Dim background, textBackground, foreground As Color
                   Ui.OnDialog(Sub(o)
                                   background = PickColour(o, "btBackgroundColor", 30)
                                   textBackground = PickColour(o, "btTextBackgroundColor", 40)
                                   foreground = PickColour(o, "btForegroundColor", 50)
                                   Ui.OnDialog(Sub(d)
                                                   ' The size list is the list box showing the current
                                                   ' 24; selecting 12 there sets the new size.
                                                   Dim size = d.Controls.OfType(Of ListBox).First(Function(l) l.Text = "24")
                                                   size.SelectedItem = size.Items.Cast(Of Object).First(Function(i) i.ToString() = "12")
                                                   Ui.ButtonOf(d, "OK").PerformClick()
                                               End Sub)
                                   Ui.Press(o, "btFont")
                                   Dim sample = Ui.Find(Of PictureBox)(o, "pbSample").Image
                                   Ui.Find(Of ComboBox)(o, "cbAlignment").SelectedItem = "Right"
                                   Ui.Find(Of ComboBox)(o, "cbBorderWidth").SelectedItem = 3
                                   Assert.NotSame(sample, Ui.Find(Of PictureBox)(o, "pbSample").Image)
                                   Ui.ButtonOf(o, "OK").PerformClick()
                               End Sub)
                   Ui.Press(f, "btOptions")

                   Dim check = Sub()
                                   Ui.Build(f)
                                   Using bmp As New Bitmap(output.Text)
                                       ' 194 + 10 wide and 144 high, with borders of 3.
                                       Assert.Equal(New Size(213, 150), bmp.Size)
                                       ' The outer border is drawn in the foreground colour.
                                       ' (205,140) lies in d's column below d, which is 10 high
                                       ' and centred in 144, so only background shows there.
                                       Assert.Equal(foreground.ToArgb, bmp.GetPixel(0, 0).ToArgb)
                                       Assert.Equal(background.ToArgb, bmp.GetPixel(205, 140).ToArgb)
                                       ' The caption's frame ends 8 pixels from the right edge.
                                       Assert.Equal(foreground.ToArgb, bmp.GetPixel(213 - 9, 20).ToArgb)
                                       ' The caption's text background must appear somewhere in
                                       ' the 24x20 block left of that frame edge, where the
                                       ' right-aligned caption ends.
                                       Assert.Contains(textBackground.ToArgb, From x In Enumerable.Range(180, 24) From y In Enumerable.Range(11, 20) Select bmp.GetPixel(x, y).ToArgb)
                                       ' a's red still shows at x=9 on the caption's rows, which
                                       ' the right-aligned caption leaves free.
                                       Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(9, 20).ToArgb)
                                   End Using
                               End Sub
                   check()

                   Dim shown As PicJoiner.frmOptions = Nothing
                   Ui.OnDialog(Sub(o)
                                   shown = CType(o, PicJoiner.frmOptions)
                                   Ui.Find(Of ComboBox)(o, "cbAlignment").SelectedItem = "Left"
                                   Ui.ButtonOf(o, "Cancel").PerformClick()
                               End Sub)
                   Ui.Press(f, "btOptions")
                   ' Cancel keeps the size of 12 chosen in the first visit.
                   Assert.Equal(12, shown.fntDescription.SizeInPoints)
                   ' out.bmp now exists, so the replace question is answered Yes; the same pixels
                   ' then show that Left was discarded.
                   Ui.OnMessage("Yes")
                   check()
               End Sub)
    End Sub
End Class
