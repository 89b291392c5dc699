Imports System.Threading

' Drives the real forms as a user would: each test runs on a thread of its own that pumps the
' forms' messages, and a timer answers each modal window as it opens.
Module Ui

    Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    ' As under a debugger: a control touched from another thread throws.
                                    Control.CheckForIllegalCrossThreadCalls = True
                                    Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Meldevio_\PicJoiner", False)
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                For Each f As Form In New ArrayList(Application.OpenForms)
                                    f.Close()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(120000) Then Throw New TimeoutException("The test's forms stopped answering.")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ' Starts frmMain as the start does.
    Function Start() As PicJoiner.frmMain
        Dim f As New PicJoiner.frmMain()
        f.Show()
        Pump()
        Return f
    End Function

    ' A fresh folder under the home of the test run, holding images of 200x150, 120x160, 90x90
    ' and 10x10 pixels in red, green, blue and yellow.
    Function Folder(name As String) As String
        Dim dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        For Each img In {Tuple.Create("a", 200, 150, Color.Red), Tuple.Create("b", 120, 160, Color.Lime), Tuple.Create("c", 90, 90, Color.Blue), Tuple.Create("d", 10, 10, Color.Yellow)}
            Using bmp As New Bitmap(img.Item2, img.Item3), g = Graphics.FromImage(bmp)
                g.Clear(img.Item4)
                bmp.Save(Path.Combine(dir, img.Item1 & ".bmp"), Imaging.ImageFormat.Bmp)
            End Using
        Next
        Return dir
    End Function

    Function Find(Of T As Control)(root As Control, name As String) As T
        Return CType(root.Controls.Find(name, True)(0), T)
    End Function

    Sub Press(root As Control, name As String)
        Find(Of Button)(root, name).PerformClick()
        Pump()
    End Sub

    Function ButtonOf(dialog As Form, text As String) As Button
        For Each b As Control In dialog.Controls
            If TypeOf b Is Button AndAlso b.Text = text Then Return CType(b, Button)
        Next
        Throw New Exception("No button " & text & " on " & dialog.Text)
    End Function

    ' The next modal window to open is handed to answer, on this thread's message loop.
    Sub OnDialog(answer As Action(Of Form))
        Dim before As New ArrayList(Application.OpenForms)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In New ArrayList(Application.OpenForms)
                                       If f.Modal AndAlso f.Visible AndAlso Not before.Contains(f) Then
                                           timer.Stop()
                                           answer(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ' Answers the next message box with the button named, and gives back its text.
    Function OnMessage(button As String) As Func(Of String)
        Dim text As String = Nothing
        OnDialog(Sub(box)
                     text = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                     ButtonOf(box, button).PerformClick()
                 End Sub)
        Return Function() text
    End Function

    ' Answers the next file dialog with the names given, typed as a user types them.
    Sub OnFileDialog(button As String, ParamArray names As String())
        OnDialog(Sub(dialog)
                     Dim label = dialog.Controls.OfType(Of Label).First(Function(l) l.Text = "File name:")
                     dialog.Controls.OfType(Of ComboBox).First(Function(c) Math.Abs(c.Top - label.Top) < 8).Text = If(names.Length = 1, names(0), """" & String.Join(""" """, names) & """")
                     ButtonOf(dialog, button).PerformClick()
                 End Sub)
    End Sub

    Sub AddFiles(f As Form, dir As String, ParamArray names As String())
        OnFileDialog("Open", names.Select(Function(n) Path.Combine(dir, n)).ToArray())
        Press(f, "btFileAdd")
    End Sub

    Function Listed(f As Form) As String
        Return String.Join(",", Find(Of ListBox)(f, "lbFiles").Items.Cast(Of String).Select(Function(s) Path.GetFileNameWithoutExtension(s)))
    End Function

    Function Status(f As Form) As String
        Return Find(Of StatusBar)(f, "sbMain").Panels(0).Text
    End Function

    ' Presses Build and waits until the build, which starts once the click has been handled,
    ' gives the controls back.
    Sub Build(f As Form)
        Dim button = Find(Of Button)(f, "btBuild")
        Dim done As Boolean = False
        Dim handler As EventHandler = Sub() done = done OrElse button.Enabled
        AddHandler button.EnabledChanged, handler
        button.PerformClick()
        WaitFor(Function() done)
        RemoveHandler button.EnabledChanged, handler
        Pump()
    End Sub

    Sub Pump(Optional ms As Integer = 100)
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While sw.ElapsedMilliseconds < ms
    End Sub

    Sub WaitFor(done As Func(Of Boolean))
        Dim sw = Diagnostics.Stopwatch.StartNew()
        While Not done()
            If sw.ElapsedMilliseconds > 20000 Then Throw New TimeoutException()
            Pump(20)
        End While
    End Sub

    ' Moves, presses and types on the real X display, as a user's mouse and keyboard do.
    Sub Xdotool(ParamArray args As Object())
        Dim p = Diagnostics.Process.Start("xdotool", String.Join(" ", args))
        While Not p.HasExited
            Pump(20)
        End While
        Pump()
    End Sub

    Function Centre(c As Control, Optional r As Rectangle = Nothing) As Point
        If r.IsEmpty Then r = c.ClientRectangle
        Return c.PointToScreen(New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
    End Function

    Sub ClickAt(c As Control, Optional r As Rectangle = Nothing)
        Dim p = Centre(c, r)
        Xdotool("mousemove", 0, 0, "sleep", "0.1", "mousemove", p.X, p.Y, "sleep", "0.1", "click", "1")
    End Sub
End Module
