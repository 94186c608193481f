''' <summary>
''' Runs Form1 as the program does, in a new current folder, with the Notepad stand-in of stubs/
''' on PATH and told to record each path it is handed in opened.txt instead of opening an editor.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own randomly named folder under the temp path, so IPlist.txt and
    ''' the qN.xml files of one test never meet another's; Dispose deletes it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As Form1

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' The script appends its first argument as one line to opened.txt in this folder, which is
        ' the log that Opened polls.
        File.WriteAllText(Path.Combine(folder, "record.sh"), "echo ""$1"" >> """ & folder & "/opened.txt""" & vbLf)
        ' NOTEPAD_EDITOR is set before the form is created, because loading the form already hands
        ' the list path to the editor once, as StartAndEditSourceFileOpenTheListInNotepad expects.
        Environment.SetEnvironmentVariable("NOTEPAD_EDITOR", "sh " & folder & "/record.sh")
        ' Resolves stubs four directories above the test binary and puts it first on PATH, so
        ' commands the form starts are looked up there before anywhere else.
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & ":" & Environment.GetEnvironmentVariable("PATH"))
        ' Making the folder current lets the relative names used by the tests and the form
        ' (IPlist.txt, q1.xml, ".") resolve inside it; it must precede New Form1, whose load
        ' already uses the list path.
        ChDir(folder)
        form = New Form1()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' Lets the stand-in started at load finish writing into the folder.
        Opened(1)
        ' The True argument removes the recorded log and every generated file together with the
        ' folder.
        Directory.Delete(folder, True)
    End Sub

    ' Waits for the stand-in to record count paths, and returns them.
    Private Function Opened(count As Integer) As String()
        Dim log = Path.Combine(folder, "opened.txt")
        ' Polls every 50 ms up to 100 times, about five seconds. On timeout it returns whatever
        ' lines exist, so the caller's assertion reports the shortfall; if the log was never
        ' created, ReadAllLines throws.
        For i = 1 To 100
            If File.Exists(log) AndAlso File.ReadAllLines(log).Length >= count Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return File.ReadAllLines(log)
    End Function

    ' Runs action, closes the message box that it shows, and returns that box's text.
    Private Function CloseMessageBox(action As Action) As String
        Dim text As String = Nothing
        ' The WinForms timer ticks on the UI thread, and the message box's modal loop keeps
        ' dispatching those ticks, so the handler runs while action is still blocked on the box.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ' Any open form other than the test's own counts as the box; ToList takes a
                    ' snapshot before Close changes OpenForms. The private msgbox_text field is
                    ' read by reflection. If no box appears, text stays Nothing.
                    For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                        text = box.Text & ": " & box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                        box.Close()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return text
    End Function

    <Theory>
    <InlineData("rbIPNumber", "eq+EPOComputerProperties.IPV6+%28+ipv6+%2210.0.0.1%22+%29+%29+%28+eq+EPOComputerProperties.IPV6+%28+ipv6+%22fe80%3A%3A2%22+%29+%29+%29+%29<")>
    <InlineData("rbSystemName", "eq+EPOLeafNode.NodeName+%2210.0.0.1%22+%29+%28+eq+EPOLeafNode.NodeName+%22fe80%3A%3A2%22+%29+%29+%29<")>
    <InlineData("rbUserID", "contains+EPOComputerProperties.UserName+%2210.0.0.1%22+%29+%28+contains+EPOComputerProperties.UserName+%22fe80%3A%3A2%22+%29+%29+%29<")>
    Public Sub GenerateWritesAClauseForEveryLineOfTheList(kind As String, clauses As String)
        ' One IPv4 and one IPv6 entry must each become its own clause inside "( where ( or", as
        ' the second Contains check requires.
        File.WriteAllLines("IPlist.txt", {"10.0.0.1", "fe80::2"})
        ' Find searches nested controls because of True; indexing [0] throws if no control has
        ' that name.
        CType(form.Controls.Find(kind, True)(0), RadioButton).Checked = True
        form.txtQueryName.Text = "q1"

        Dim box = CloseMessageBox(AddressOf form.Button1.PerformClick)

        Assert.Contains("<name language=""sv"">q1</name>", File.ReadAllText("q1.xml"))
        Assert.Contains("orion.condition.sexp=%28+where+%28+or+%28+" & clauses, File.ReadAllText("q1.xml"))
        ' The expected path joins folder and q1.xml with a backslash, as the form's message is
        ' required to report it.
        Assert.Equal("Information: Query XML successfully created with the name q1.xml" & vbLf & _
                     "Query import string is: " & folder & "\q1.xml", box)
        ' After a successful run the name box is cleared, which leaves Button1 disabled.
        Assert.Equal("", form.txtQueryName.Text)
        Assert.False(form.Button1.Enabled)
        Assert.Equal(folder & "\q1.xml", form.XMLPath.Text)
    End Sub

    <Fact>
    Public Sub GenerateWithoutAListWarnsAndWritesNothing()
        form.txtQueryName.Text = "q3"

        Dim box = CloseMessageBox(AddressOf form.Button1.PerformClick)

        Assert.Equal("Warning: IPlist.txt is missing or empty. Fill it in with Edit source file...", box)
        Assert.False(File.Exists("q3.xml"))
    End Sub

    <Fact>
    Public Sub GenerateIgnoresAClickWhileTheListIsRead()
        ' A 200-line list keeps the first click busy long enough for the 1 ms timer's click to
        ' arrive during it; the timer stops itself, so only one extra click is made.
        File.WriteAllLines("IPlist.txt", Enumerable.Range(1, 200).Select(Function(i) "10.0.0." & i))
        form.txtQueryName.Text = "q4"
        Using click As New Timer With {.Interval = 1}
            AddHandler click.Tick,
                Sub()
                    click.Stop()
                    form.Button1.PerformClick()
                End Sub
            click.Start()
            CloseMessageBox(AddressOf form.Button1.PerformClick)
        End Using

        ' One XML file must exist, and it must contain the 200th entry, so the whole list was
        ' read.
        Assert.Equal({"q4.xml"}, Directory.GetFiles(".", "*.xml").Select(AddressOf Path.GetFileName))
        Assert.Contains("%2210.0.0.200%22", File.ReadAllText("q4.xml"))
    End Sub

    <Fact>
    Public Sub GenerateIsEnabledOnlyWhileANameIsTyped()
        Assert.False(form.Button1.Enabled)
        form.txtQueryName.Text = "q"
        Assert.True(form.Button1.Enabled)
        form.txtQueryName.Text = ""
        Assert.False(form.Button1.Enabled)
    End Sub

    <Fact>
    Public Sub StartAndEditSourceFileOpenTheListInNotepad()
        Assert.Equal({Path.Combine(folder, "IPlist.txt")}, Opened(1))
        form.Button2.PerformClick()
        Assert.Equal({Path.Combine(folder, "IPlist.txt"), Path.Combine(folder, "IPlist.txt")}, Opened(2))
    End Sub

    <Fact>
    Public Sub ViewXmlContentOpensTheLastXmlInNotepad()
        File.WriteAllLines("IPlist.txt", {"10.0.0.1"})
        form.txtQueryName.Text = "q2"
        CloseMessageBox(AddressOf form.Button1.PerformClick)
        ' Waiting for the load-time record first makes index 1 of Opened(2) the path sent by
        ' Button4.
        Opened(1)

        form.Button4.PerformClick()

        Assert.Equal(Path.Combine(folder, "q2.xml"), Opened(2)(1))
        ' OnMouseHover is protected, so it is invoked by reflection to raise the hover before the
        ' tooltip is checked.
        GetType(Control).GetMethod("OnMouseHover", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.Button4, {EventArgs.Empty})
        Assert.Equal("View XML content", form.ToolTip1.GetToolTip(form.Button4))
    End Sub

    <Fact>
    Public Sub AboutShowsTheSupportedLists()
        Dim box = CloseMessageBox(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.Label3, {EventArgs.Empty}))

        Assert.StartsWith("About ePO Query Generator: ", box)
        Assert.Contains("- Support System Name lists" & vbLf & "- Support IP lists" & vbLf & "- Support User Name", box)
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        ' The centre of Button3 in this form's layout is reused as the click point in the new
        ' process's window.
        Dim x = form.Button3.Left + form.Button3.Width \ 2, y = form.Button3.Top + form.Button3.Height \ 2
        ' Hiding the test's own form leaves only the new program's window visible for xdotool's
        ' --onlyvisible title search.
        form.Hide()
        Application.DoEvents()
        Using program = Process.Start(New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WindowsApplication.exe")) With {.UseShellExecute = False, .WorkingDirectory = folder})
            ' timeout caps xdotool at 20 seconds; --sync waits for the matching window, %1 refers
            ' to the first one found, and click 1 presses the left button.
            Process.Start("timeout", "20 xdotool search --sync --onlyvisible --name ""^ePO Query Gen"" mousemove --window %1 " & x & " " & y & " click 1").WaitForExit()

            Dim exited = program.WaitForExit(10000)
            ' Killing a process that has not exited keeps it from outliving the test; Opened(2)
            ' then waits for its load-time record before Dispose deletes the folder.
            If Not exited Then program.Kill()
            Opened(2)
            Assert.True(exited)
            Assert.Equal(0, program.ExitCode)
        End Using
    End Sub
End Class
