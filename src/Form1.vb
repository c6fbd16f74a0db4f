' Lets the user open an FXE, GXB or BIN file, edit a title, author and icon picture, and write out
' a new FXE by running batch files in the application folder. Every step works on fixed working
' files in HomeDir, such as current.fxe, current.fxe.bmp, current.fxe.gxb, current.fxe.txt and
' finished.fxe, so handlers change the current directory to HomeDir before using those relative
' names. Form1_Load sets HomeDir. Opening an FXE copies it to current.fxe and runs unfxe.bat,
' whose outputs fill the picture box and the two text boxes; a GXB or BIN is copied straight to
' current.fxe.gxb. Saving builds b2fxec.bat from the text boxes and runs it over current.fxe.bmp
' and current.fxe.gxb.
Imports System.IO

Public Class Form1

    Dim MyPath As String
    Dim HomeDir As String
    Dim FxeHeader As String
    Dim Fxeiconexe As String
    Dim ImageConverterUtil As String
    Dim gp32pal As String


    ''' <summary>
    ''' Path of the file last chosen in the open dialog or dropped on the form; Get_FXE_Info writes
    ''' it back into TextBox1.
    ''' </summary>
    Dim Require_Info_FXE As String
    ''' <summary>
    ''' Path of the image that ProcessBMP copies in as the new icon.
    ''' </summary>
    Dim OldBMP As String


    ''' <summary>
    ''' Runs the command line through cmd /c in a hidden window and blocks until it exits, so the
    ''' next step can rely on the files it wrote. The ChDir makes relative names like clean.bat
    ''' resolve in HomeDir. If the process fails to start, only a message is shown, so callers test
    ''' for the expected output files themselves.
    ''' </summary>
    Sub ShellandWait(ByVal ProcessPath As String)
        ChDir(HomeDir)
        Try
            Dim oProcess As New Process()
            oProcess.StartInfo.FileName = "cmd"
            oProcess.StartInfo.Arguments = "/c " & ProcessPath
            oProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            oProcess.Start()
            oProcess.WaitForExit()
            oProcess.Close()
        Catch
            MessageBox.Show("SAW: Could not start process " & ProcessPath, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copying gplogo.bmp back into current.fxe.bmp after clean.bat means Display_BMP always has a
    ''' file to open.
    ''' </summary>
    Private Sub Reset_Form() ' returns app back to start
        ChDir(HomeDir)
        ShellandWait("clean.bat")
        FileCopy("gplogo.bmp", "current.fxe.bmp")
        Display_BMP()
        TextBox1.Clear()
        TextBox2.Clear()
        TextBox3.Clear()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The reset comes before the dialog, so a cancelled dialog still leaves the form empty.
        Reset_Form()
        Dim objOpenFileDialog As New OpenFileDialog
        objOpenFileDialog.Filter = "fxe files(*.fxe)|*.fxe|gxb files(*.gxb)|*.gxb|bin files (*.bin)|*.bin"
        objOpenFileDialog.CheckFileExists = True
        objOpenFileDialog.Title = "Open FXE/GXB/BIN to be edited...."
        objOpenFileDialog.ShowDialog(Me)
        ' A cancelled dialog leaves FileName empty, File.Exists is then false, and nothing is
        ' loaded.
        If File.Exists(objOpenFileDialog.FileName) Then          ' check file exists
            TextBox1.Text = objOpenFileDialog.FileName
            Require_Info_FXE = TextBox1.Text
            ChDir(HomeDir)
            If TextBox1.Text.EndsWith(".fxe", StringComparison.OrdinalIgnoreCase) Then
                Get_FXE_Info()
            ElseIf TextBox1.Text.EndsWith(".gxb", StringComparison.OrdinalIgnoreCase) Or TextBox1.Text.EndsWith(".bin", StringComparison.OrdinalIgnoreCase) Then
                ' Nothing is extracted from a GXB or BIN, so the icon stays the default logo and
                ' the title and author stay empty.
                FileCopy(objOpenFileDialog.FileName, "current.fxe.gxb")
            End If

        End If
    End Sub
    Private Sub Get_FXE_Info() ' Extract current.fxe rom data
        ChDir(HomeDir)
        ShellandWait("clean.bat")
        FileCopy(TextBox1.Text, HomeDir & "\current.fxe")
        TextBox1.Text = Require_Info_FXE
        ShellandWait("unfxe.bat")
        ' Both unfxe outputs must exist before the picture is shown or the text file is read;
        ' otherwise the form is reset and the method returns early.
        If File.Exists("current.fxe.raw") And File.Exists("current.fxe.bmp") Then
        Else
            Reset_Form()
            MsgBox("unfxe.exe did not complete sucessfully", MsgBoxStyle.Information, "Oh Dear")
            ShellandWait("clean.bat")
            Exit Sub
        End If
        Display_BMP()
        Dim fs As New System.IO.FileStream("current.fxe.txt", IO.FileMode.Open)
        Dim sr As New System.IO.StreamReader(fs)
        ' Each matching line is cut to its last 40 characters before the label is removed. For
        ' example, "Title: Space Game" is shorter than 40, so it is kept whole and becomes "Space
        ' Game". On a longer line the label is cut away with the front of the line, and only the
        ' last 40 characters remain.
        Do While sr.Peek <> -1
            Dim l As String = sr.ReadLine
            If l.IndexOf("Title:") <> -1 Then
                Dim open As String = Strings.Right(l, 40)
                open = Replace(open, "Title: ", "")
                TextBox2.Text = open
            End If
            If l.IndexOf("Author:") <> -1 Then
                Dim open As String = Strings.Right(l, 40)
                open = Replace(open, "Author: ", "")
                TextBox3.Text = open
            End If
        Loop
        sr.Close() ' close file
    End Sub
    Private Sub Display_BMP() ' reload picture.
        ChDir(HomeDir)
        ' A copy of the picture is shown, which does not need the stream, so the stream can be
        ' closed: current.fxe.bmp is not held open and later copies can overwrite it.
        Dim bmpstream As New FileStream("current.fxe.bmp", FileMode.Open, FileAccess.Read)
        Dim bmpexisting As New Bitmap(bmpstream)
        PictureBox2.Image = New Bitmap(bmpexisting)
        bmpexisting.Dispose()
        bmpstream.Close()

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If File.Exists(TextBox1.Text) Then
            Dim sw As StreamWriter
            Dim objSaveFileDialog As New SaveFileDialog
            objSaveFileDialog.Filter = "fxe files (*.fxe)|*.fxe"
            objSaveFileDialog.CheckPathExists = True
            objSaveFileDialog.Title = "Save new fxe"
            objSaveFileDialog.ShowDialog(Me)
            ' Any name that contains "fxe" anywhere, in any case, is accepted. A cancelled dialog
            ' gives an empty name and nothing is saved.
            If objSaveFileDialog.FileName.IndexOf("fxe", StringComparison.OrdinalIgnoreCase) <> -1 Then
                ChDir(HomeDir)
                sw = File.CreateText("b2fxec.bat")
                ' Quotes and percent signs are taken out because the text goes inside quoted
                ' arguments on a cmd line. A quote would end the argument early, and % would be
                ' read as a variable reference. For example, 50% "Best" becomes 50 Best.
                sw.Write("b2fxec.exe -t """ & Replace(Replace(TextBox2.Text, """", ""), "%", "") & """ -a """ & Replace(Replace(TextBox3.Text, """", ""), "%", "") & """ -b current.fxe.bmp current.fxe.gxb finished.fxe")
                sw.Flush()
                sw.Close()

                ShellandWait("b2fxec.bat")    ' make the new fxe
                If File.Exists("finished.fxe") Then
                Else
                    MsgBox("b2fxec did not complete sucessfully", MsgBoxStyle.Information, "Oh Dear")
                    Exit Sub
                End If
                ' finished.fxe is only copied to the chosen name after it is confirmed to exist.
                FileCopy("finished.fxe", objSaveFileDialog.FileName)
                MsgBox("Saved new fxe", MsgBoxStyle.Information, "Done")
                ShellandWait("clean.bat") 'clean up temporary files
            End If
        End If
    End Sub

    ''' <summary>
    ''' The chosen image overwrites current.fxe.bmp and iconfix.bat runs on it. current.fxe.gxb and
    ''' the text boxes are left alone, so a new icon can go with a program that is already loaded.
    ''' </summary>
    Sub ProcessBMP() ' new picture chosen, lets display it
        ChDir(HomeDir)
        FileCopy(OldBMP, HomeDir & "\current.fxe.bmp")
        ShellandWait("iconfix.bat")
        Display_BMP()
    End Sub

    Private Sub Form1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Any file drop is accepted here; DragDrop sorts files by extension.
            e.Effect = DragDropEffects.All
        End If
    End Sub
    Private Sub Form1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim sDroppedFileName As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim aDroppedFiles() As String
            Dim nLoop As Integer
            aDroppedFiles = e.Data.GetData(DataFormats.FileDrop)
            ' When several files are dropped, only the last one in the list is kept.
            For nLoop = 0 To aDroppedFiles.Length - 1
                sDroppedFileName = aDroppedFiles(nLoop)
            Next

        End If
        Require_Info_FXE = sDroppedFileName
        ChDir(HomeDir)
        ' Dropping an FXE does not call Reset_Form, because Get_FXE_Info runs clean.bat itself
        ' before extracting.
        If sDroppedFileName.EndsWith(".fxe", StringComparison.OrdinalIgnoreCase) Then
            TextBox1.Text = sDroppedFileName
            Get_FXE_Info()
        ElseIf sDroppedFileName.EndsWith(".gxb", StringComparison.OrdinalIgnoreCase) Or sDroppedFileName.EndsWith(".bin", StringComparison.OrdinalIgnoreCase) Then
            Reset_Form()
            TextBox1.Text = sDroppedFileName
            FileCopy(TextBox1.Text, "current.fxe.gxb")
        ElseIf sDroppedFileName.EndsWith(".jpg", StringComparison.OrdinalIgnoreCase) Then
            OldBMP = sDroppedFileName
            ProcessBMP()
        ElseIf sDroppedFileName.EndsWith(".gif", StringComparison.OrdinalIgnoreCase) Then
            OldBMP = sDroppedFileName
            ProcessBMP()
        ElseIf sDroppedFileName.EndsWith(".bmp", StringComparison.OrdinalIgnoreCase) Then
            OldBMP = sDroppedFileName
            ProcessBMP()
        ElseIf sDroppedFileName.EndsWith(".png", StringComparison.OrdinalIgnoreCase) Then
            OldBMP = sDroppedFileName
            ProcessBMP()
        Else
            MsgBox("Invalid File Dropped", MsgBoxStyle.Information, "Error")
            Reset_Form()
        End If
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ChDir(HomeDir)
        ' If no icon has been made yet, the default logo is copied in so there is always a bitmap
        ' to save.
        If File.Exists("current.fxe.bmp") Then
        Else
            FileCopy("gplogo.bmp", "current.fxe.bmp")
        End If

        Dim objSaveFileDialog As New SaveFileDialog
        objSaveFileDialog.Filter = "gp32 icon files (*.bmp)|*.bmp"
        objSaveFileDialog.CheckPathExists = True
        objSaveFileDialog.Title = "Save gp32 icon"
        objSaveFileDialog.ShowDialog(Me)
        ' Only names ending in .bmp are written; a cancelled dialog gives an empty name, which
        ' fails this test.
        If objSaveFileDialog.FileName.EndsWith(".bmp", StringComparison.OrdinalIgnoreCase) Then
            ChDir(HomeDir)
            FileCopy("current.fxe.bmp", objSaveFileDialog.FileName)
            MsgBox("Saved Icon bmp", MsgBoxStyle.Information, "Done")
        End If
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim objOpenFileDialog As New OpenFileDialog
        objOpenFileDialog.Filter = "Bitmap (*.bmp)|*.bmp|Jpeg (*.jpg)|*.jpg|Gif (*.gif)|*.gif|Png (*.png)|*.png"
        objOpenFileDialog.CheckFileExists = True
        objOpenFileDialog.Title = "Select Existing Bmp file..."
        objOpenFileDialog.ShowDialog(Me)
        If File.Exists(objOpenFileDialog.FileName) Then
            OldBMP = objOpenFileDialog.FileName
            ProcessBMP()
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' HomeDir is the folder of the running executable, where the batch files and gplogo.bmp
        ' are looked up.
        MyPath = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim pathnoapp As New FileInfo(MyPath)
        HomeDir = pathnoapp.DirectoryName
    End Sub
End Class
