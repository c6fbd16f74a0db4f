' At startup and at shutdown, runs clean.bat through a hidden command shell and waits for it to
' finish. At startup it also checks that seven required files exist, and ends the application at
' the first one missing. ShellandWait sets the shared MyPath and HomeDir fields to the
' executable's folder and changes into it before launching, so relative names resolve there.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices

Namespace My
Partial Friend Class MyApplication

Private MyPath As string
private HomeDir As string


Public sub ShellandWait(ProcessPath As String)
MyPath = System.Reflection.Assembly.GetExecutingAssembly().Location()
Dim startproc As System.Diagnostics.Process
Dim w As System.IO.FileInfo = new System.IO.FileInfo(MyPath)
HomeDir = w.DirectoryName()
ChDir(HomeDir)
Try
startproc =  New System.Diagnostics.Process()
startproc.StartInfo.FileName = "cmd"
' The /c switch makes cmd run the command line and then exit, so WaitForExit returns once the
' batch completes.
startproc.StartInfo.Arguments = "/c " & ProcessPath
startproc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
startproc.Start()
startproc.WaitForExit()
startproc.close()
Catch
MessageBox.Show("ShellNWait Could not start process " & ProcessPath,"Error")
End Try        
End sub
Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
ShellandWait("clean.bat")
end sub
Private Sub MyApplication_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup
ShellandWait("clean.bat")
MyPath = System.Reflection.Assembly.GetExecutingAssembly().Location()
Dim w As System.IO.FileInfo = new System.IO.FileInfo(MyPath)
HomeDir = w.DirectoryName()
ChDir(HomeDir)

' The checks use the current directory set above; End stops the application at once, so later
' files go unchecked.
If File.Exists("b2fxec.exe")=TRUE Then
Else
      MsgBox("b2fxec.exe not found", MsgBoxStyle.Information, "Fatal")
            End
        End If
If File.Exists("PVW32Con.exe")=TRUE Then
Else
      MsgBox("Cannot Find PVW32Con.exe", MsgBoxStyle.Information, "Fatal")
            End
        End If        
If File.Exists("gpstd.act")=TRUE Then
Else
      MsgBox("Cannot Find gp32 Palette gpstd.act", MsgBoxStyle.Information, "Fatal")
            End
        End If        
If File.Exists("unfxe.bat")=TRUE Then
Else
      MsgBox("Cannot Find gp32 Palette unfxe.bat", MsgBoxStyle.Information, "Fatal")
            End
        End If        
If File.Exists("iconfix.bat")=TRUE Then
Else
      MsgBox("Cannot Find iconfix.bat", MsgBoxStyle.Information, "Fatal")
            End
        End If                
If File.Exists("clean.bat")=TRUE Then
Else
      MsgBox("Cannot Find clean.bat", MsgBoxStyle.Information, "Fatal")
            End
        End If       
If File.Exists("gplogo.bmp")=TRUE Then
Else
      MsgBox("Cannot Find gplogo.bmp", MsgBoxStyle.Information, "Fatal")
            End
        End If                       
  End Sub
End Class
End Namespace
