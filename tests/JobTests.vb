Imports System.Reflection
Imports fxegui

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 through its own controls and handlers, in the program's folder beside the tool
''' chain, as a user would; each test starts after the program's clean.bat, as the program does.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Folder holding Form1's assembly; clean.bat, cmd, gplogo.bmp and current.fxe.gxb are all
    ''' looked for here, since the program works beside its tool chain.
    ''' </summary>
    Private ReadOnly Home As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    ''' <summary>
    ''' A fresh folder under a random name in the temp path, so files one test makes never meet
    ''' another's; Dispose deletes it with everything in it.
    ''' </summary>
    Private ReadOnly Work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    ''' <summary>
    ''' xUnit builds a new JobTests for each Fact, so each test gets its own Form1, folder and clean
    ''' start.
    ''' </summary>
    Private ReadOnly Main As New Form1()

    Public Sub New()
        ' Runs clean.bat in Home and waits for it to end before the form appears, so leftovers
        ' such as current.fxe.gxb from an earlier test cannot change what this one sees.
        Using clean As Process = Process.Start(New ProcessStartInfo(Path.Combine(Home, "cmd"), "/c clean.bat") With {.WorkingDirectory = Home, .UseShellExecute = False})
            clean.WaitForExit()
        End Using
        ' Shown without blocking, so the test thread keeps control and drives the form through its
        ' controls.
        Main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
        Directory.Delete(Work, True)
    End Sub

    ''' <summary>Does what a user does, answering the dialogs that it opens; gives the messages shown.</summary>
    Private Function Answering(act As Action, ParamArray paths() As String) As List(Of String)
        ' The timer starts before act, so any modal dialog that act opens is answered while act
        ' waits inside it.
        Using dialogs As New Dialogs(paths)
            act()
            ' The list is taken before Dispose stops the timer, and the caller keeps it after.
            Return dialogs.Messages
        End Using
    End Function

    Private Function Click(button As String, ParamArray paths() As String) As List(Of String)
        ' Finds the button by control name; each file dialog it opens gets the next of paths in
        ' order.
        Return Answering(Sub() CType(Main.Controls(button), Button).PerformClick(), paths)
    End Function

    Private Function Menu(item As String, ParamArray paths() As String) As List(Of String)
        ' Finds the item in the icon's context menu by its exact text, such as "Open New Icon" or
        ' "Save Icon As..".
        Return Answering(Sub() Picture.ContextMenuStrip.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = item).PerformClick(), paths)
    End Function

    Private Function Drop(file As String) As List(Of String)
        ' OnDragDrop is protected on Control, so reflection is needed; invoking it on Main raises
        ' the form's DragDrop event as a real drop would.
        Dim onDragDrop As MethodInfo = GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' A FileDrop holding one path, the shape Explorer-style drops give.
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        Return Answering(Sub() onDragDrop.Invoke(Main, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.All)}))
    End Function

    ''' <summary>
    ''' Reads a control's text by name, such as "TextBox1" for the path.
    ''' </summary>
    Private Function Text(box As String) As String
        Return Main.Controls(box).Text
    End Function

    Private ReadOnly Property Picture As PictureBox
        Get
            ' PictureBox2 is the control that shows the icon.
            Return CType(Main.Controls("PictureBox2"), PictureBox)
        End Get
    End Property

    ''' <summary>The icon shown: its size and the colour at its centre.</summary>
    Private Function Shown() As String
        Dim icon As Bitmap = CType(Picture.Image, Bitmap)
        ' Pixel 16,16 is the centre of a 32x32 icon; Hex of ToArgb gives alpha first, so opaque
        ' red reads "FFFF0000" and white "FFFFFFFF".
        Return icon.Width & "x" & icon.Height & " " & Hex(icon.GetPixel(16, 16).ToArgb())
    End Function

    Private Function MakeFile(name As String, content As String) As String
        Dim file As String = Path.Combine(Work, name)
        IO.File.WriteAllText(file, content)
        Return file
    End Function

    Private Function MakePicture(name As String, colour As Color, format As Imaging.ImageFormat) As String
        Dim file As String = Path.Combine(Work, name)
        ' 50x40 and not square, so a 32x32 result shows the program resized the picture.
        Using picture As New Bitmap(50, 40)
            Using g As Graphics = Graphics.FromImage(picture)
                g.Clear(colour)
            End Using
            picture.Save(file, format)
        End Using
        Return file
    End Function

    ''' <summary>Builds an FXE the way the program does: open a raw program, choose an icon, type, Go.</summary>
    Private Function MakeFxe(title As String, author As String, colour As Color) As String
        Dim fxe As String = Path.Combine(Work, "MADE.FXE")
        ' Button1 opens a file dialog that is answered with this raw program.
        Click("Button1", MakeFile("made.gxb", "GXB" & vbNullChar & "program"))
        Menu("Open New Icon", MakePicture("made.png", colour, Imaging.ImageFormat.Png))
        Main.Controls("TextBox2").Text = title
        Main.Controls("TextBox3").Text = author
        ' Go's save dialog is answered with fxe, and the only message must be the one for success.
        Assert.Equal({"Done: Saved new fxe"}, Click("Button2", fxe))
        Return fxe
    End Function

    <Fact>
    Public Sub OpeningAnFxeShowsItsIconTitleAndAuthor()
        Dim fxe As String = MakeFxe("Space Game", "J. Smith", Color.Red)
        Click("Button1", fxe)

        Assert.Equal({fxe, "Space Game", "J. Smith"}, {Text("TextBox1"), Text("TextBox2"), Text("TextBox3")})
        ' Red picture from MakeFxe comes back as the icon, resized to 32x32.
        Assert.Equal("32x32 FFFF0000", Shown())
    End Sub

    <Fact>
    Public Sub OpeningAFileThatIsNoFxeSaysSoAndResetsTheForm()
        Dim messages As List(Of String) = Click("Button1", MakeFile("broken.fxe", "not an fxe"))

        ' A failed open gives exactly this one message; the text is matched as the program writes
        ' it.
        Assert.Equal({"Oh Dear: unfxe.exe did not complete sucessfully"}, messages)
        Assert.Equal({"", "", ""}, {Text("TextBox1"), Text("TextBox2"), Text("TextBox3")})
        ' White at the centre is what the form shows with no icon chosen.
        Assert.Equal("32x32 FFFFFFFF", Shown())
    End Sub

    <Fact>
    Public Sub GoBuildsFromAnOpenedGxbAnFxeThatBringsBackTitleAuthorAndIcon()
        Dim gxb As String = MakeFile("game.GXB", "GXB" & vbNullChar & "program")
        Click("Button1", gxb)
        Assert.Equal({gxb, "32x32 FFFFFFFF"}, {Text("TextBox1"), Shown()})
        ' Holds a quote, a percent sign and $HOME; the assertion below expects quote and percent
        ' to be lost and $HOME to stay as written.
        Main.Controls("TextBox2").Text = "50%""off $HOME"
        Main.Controls("TextBox3").Text = "J. Smith"

        Dim fxe As String = Path.Combine(Work, "new.fxe")
        Assert.Equal({"Done: Saved new fxe"}, Click("Button2", fxe))
        Click("Button1", fxe)

        Assert.Equal({"50off $HOME", "J. Smith", "32x32 FFFFFFFF"}, {Text("TextBox2"), Text("TextBox3"), Shown()})
        ' Opening the fxe leaves its program in current.fxe.gxb, and it must equal the gxb it was
        ' built from.
        Assert.Equal(IO.File.ReadAllText(gxb), IO.File.ReadAllText(Path.Combine(Home, "current.fxe.gxb")))
    End Sub

    <Fact>
    Public Sub GoWithNoFileOpenDoesNothing()
        ' Nothing open, so Go must show no message and write no file even though a save path
        ' waits.
        Assert.Empty(Click("Button2", Path.Combine(Work, "none.fxe")))
        Assert.False(IO.File.Exists(Path.Combine(Work, "none.fxe")))
    End Sub

    <Fact>
    Public Sub OpenNewIconShowsThePictureAsA32x32Icon()
        Menu("Open New Icon", MakePicture("blue.jpg", Color.Blue, Imaging.ImageFormat.Jpeg))

        Assert.Equal("32x32 FF0000FF", Shown())
    End Sub

    <Fact>
    Public Sub SaveIconAsSavesTheIconShownOrElseTheDefaultLogo()
        Dim saved As String = Path.Combine(Work, "logo.bmp")
        Assert.Equal({"Done: Saved Icon bmp"}, Menu("Save Icon As..", saved))
        ' With no icon chosen, the saved bmp is gplogo.bmp byte for byte.
        Assert.Equal(IO.File.ReadAllBytes(Path.Combine(Home, "gplogo.bmp")), IO.File.ReadAllBytes(saved))

        ' Lime is full green, so its centre reads FF00FF00.
        Menu("Open New Icon", MakePicture("green.gif", Color.Lime, Imaging.ImageFormat.Gif))
        saved = Path.Combine(Work, "icon.BMP")
        Menu("Save Icon As..", saved)
        Using icon As New Bitmap(saved)
            Assert.Equal("32x32 FF00FF00", icon.Width & "x" & icon.Height & " " & Hex(icon.GetPixel(16, 16).ToArgb()))
        End Using
    End Sub

    <Fact>
    Public Sub DroppingAFileDoesWhatItsKindAsks()
        Dim fxe As String = MakeFxe("Dropped", "Someone", Color.Red)
        ' Cleared so the title shown after the drop can only come from the fxe.
        Main.Controls("TextBox2").Text = ""
        Drop(fxe)
        Assert.Equal({fxe, "Dropped", "32x32 FFFF0000"}, {Text("TextBox1"), Text("TextBox2"), Shown()})

        Dim bin As String = MakeFile("game.BIN", "BIN program")
        Drop(bin)
        ' A BIN drop shows its path, an empty title and the default icon.
        Assert.Equal({bin, "", "32x32 FFFFFFFF"}, {Text("TextBox1"), Text("TextBox2"), Shown()})
        Assert.Equal("BIN program", IO.File.ReadAllText(Path.Combine(Home, "current.fxe.gxb")))

        Drop(MakePicture("blue.PNG", Color.Blue, Imaging.ImageFormat.Png))
        ' Dropping a picture changes only the icon; TextBox1 keeps the BIN path.
        Assert.Equal({bin, "32x32 FF0000FF"}, {Text("TextBox1"), Shown()})

        ' An unknown kind of file gives this message and resets path and icon.
        Assert.Equal({"Error: Invalid File Dropped"}, Drop(MakeFile("notes.txt", "text")))
        Assert.Equal({"", "32x32 FFFFFFFF"}, {Text("TextBox1"), Shown()})
    End Sub
End Class
