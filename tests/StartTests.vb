Imports Microsoft.VisualBasic.ApplicationServices
Imports fxegui

''' <summary>Starts the program as its Sub Main does, through its application object.</summary>
Public Class StartTests
    ''' <summary>
    ''' Folder of the program's assembly, where current.fxe.txt is looked for.
    ''' </summary>
    Private ReadOnly Home As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)

    <Fact>
    Public Sub StartShowsTheDefaultLogoAndClosingRunsClean()
        ' My.MyApplication is not public, so CreateInstance is told to allow a non-public
        ' constructor.
        Dim app As WindowsFormsApplicationBase = CType(Activator.CreateInstance(GetType(Form1).Assembly.GetType("fxegui.My.MyApplication"), True), WindowsFormsApplicationBase)
        Dim leftOver As String = Path.Combine(Home, "current.fxe.txt")
        Dim logo As String = Nothing
        ' Created on the test thread, so it ticks inside the message loop that app.Run starts.
        Dim clock As New Timer With {.Interval = 100}
        AddHandler clock.Tick,
            Sub()
                ' Waits for the first tick on which Form1 is visible.
                Dim shown As Form1 = Application.OpenForms.OfType(Of Form1)().FirstOrDefault(Function(f) f.Visible)
                If shown Is Nothing Then Return
                ' Stopped first so the checks and Close run only once.
                clock.Stop()
                Dim icon As Bitmap = CType(CType(shown.Controls("PictureBox2"), PictureBox).Image, Bitmap)
                logo = icon.Width & "x" & icon.Height & " " & Hex(icon.GetPixel(16, 16).ToArgb())
                ' Made just before closing, so its absence after Run shows that closing ran the
                ' clean step.
                File.WriteAllText(leftOver, "")
                shown.Close()
            End Sub
        clock.Start()

        ' Blocks until the main form closes.
        app.Run(New String() {})

        Assert.Equal("32x32 FFFFFFFF", logo)
        Assert.False(File.Exists(leftOver))
    End Sub

    ''' <summary>Runs the program from a copy of its folder that lacks gpstd.act, and answers its message.</summary>
    <Fact>
    Public Sub StartWithAToolMissingShowsItsFatalMessageAndEnds()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' cp -a copies the whole folder with its tools, so only gpstd.act is missing.
        Run("cp", "-a " & Home & " " & folder)
        File.Delete(Path.Combine(folder, "gpstd.act"))
        ' Run as its own process under mono, since the program ends itself after the message.
        Using program As Process = Process.Start(New ProcessStartInfo("mono", Path.Combine(folder, "fxegui.exe")) With {.UseShellExecute = False})
            Try
                Dim fatal As String = ""
                ' Polls every 100 ms up to 300 times, about 30 seconds, for a window named exactly
                ' Fatal; stops early if the program has already exited.
                For tries As Integer = 1 To 300
                    fatal = Run("xdotool", "search --name ^Fatal$")
                    If fatal <> "" OrElse program.HasExited Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Assert.NotEqual("", fatal)
                ' Pressing Return in that window dismisses the message.
                Run("xdotool", "key --window " & fatal & " Return")
                Assert.True(program.WaitForExit(10000))
            Finally
                ' Runs even when an assert fails, so no program or copied folder is left behind.
                If Not program.HasExited Then program.Kill()
                Directory.Delete(folder, True)
            End Try
        End Using
    End Sub

    Private Shared Function Run(file As String, arguments As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo(file, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Output is read before WaitForExit, so a full pipe cannot leave both processes
            ' waiting.
            Dim output As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            ' Trim drops the trailing newline, so no match yields an empty string.
            Return output.Trim()
        End Using
    End Function
End Class
