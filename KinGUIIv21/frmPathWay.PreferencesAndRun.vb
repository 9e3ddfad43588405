' Handlers for the main form's menu ribbon: reset the residue data, close, open the settings
' dialogs, update R packages, save and run R scripts through Rscript, and open the result viewer.
' The package update and the script run both build command text in a List(Of String), write it to
' disk, and then start external processes that block until they exit. Paths come from My.Settings
' (R folder, working folder) and from MySettings.ProjectSettings (trial folder). Option Compare
' Text makes VB string comparisons such as viewerPath = "" case-insensitive.
Option Compare Text

Partial Public Class frmPathWay
    Inherits System.Windows.Forms.Form

    ' Making settings available for each submodule/subform

#Region "Menu Ribbon"

    ''' <summary>
    ''' Both residue copies are cleared inside a Try that swallows any error, so a missing
    ''' collection does not stop the reset; both are then replaced with new objects and the form
    ''' closes with DialogResult.Retry rather than the default result.
    ''' </summary>
    Private Sub tsmiReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiReset.Click
        Try
            MyResidueData.CompartmentResidueData.Clear()
            frmResidueData.ResidueData.CompartmentResidueData.Clear()
        Catch ex As Exception
        End Try

        MyResidueData = New ResidueData.ResidueData
        frmResidueData.ResidueData = New ResidueData.ResidueData
        ' Disposing the default form instance means the next reference to frmResidueData through
        ' VB's default instance gets a newly created form.
        frmResidueData.Dispose()
        Me.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub
    Private Sub tsmiExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs on every close, including Reset and Exit, so changed paths such as myRPath and
    ''' myWorkingDir are saved.
    ''' </summary>
    Private Sub frmPathWay_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.Save()
    End Sub
    Private Sub tsmiOptimizer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOptimizer.Click
        Dim optimizer = New frmSettings
        optimizer.initOptimizer()
        optimizer.ShowDialog()
    End Sub
    Public Sub tsmiProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiProject.Click
        Dim projectSt As New frmSettings
        ' WorkingPath is copied from the user setting before initProjectPaths runs, so the dialog
        ' starts from the saved working folder.
        MySettings.ProjectSettings.WorkingPath = My.Settings.myWorkingDir
        projectSt.initProjectPaths()
        projectSt.initMetadata()
        projectSt.ShowDialog()
    End Sub
    ''' <summary>
    ''' Checks the R install, writes an R script that removes and reinstalls each chosen package,
    ''' writes a batch file that runs it through Rscript with output logged, waits for the batch to
    ''' finish and then opens the log.
    ''' </summary>
    Private Sub tsmiUpdatePackages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiUpdatePackages.Click
        Dim packages As New Generic.List(Of String)
        Dim filename As String
        Dim ODialog As OpenFileDialog
        Dim filenames As String() = New String() {}
        Dim CurrentPackage As String = ""
        Dim Rscript As String = ""
        Dim RPackPath As String = ""
        Dim myTask As New Process, taskInfo As New ProcessStartInfo
        Dim PackInfo As String = ""
        ' An empty R path is rejected before any Path.Combine, so no relative path is probed.
        If My.Settings.myRPath = "" Then
            MsgBox("Specify R path", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Try
            'R-Script
            Rscript = IO.Path.Combine(My.Settings.myRPath, "bin\i386\Rscript.exe")
            If Not IO.File.Exists(Rscript) Then
                MsgBox("Path doesn't exist '" & Rscript & "'", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Backslashes become forward slashes before the path is placed in the batch file,
            ' which Windows accepts.
            Rscript = Replace(Rscript, "\", "/")
        Catch ex As Exception
            MsgBox("IO error accessing '" & Rscript & "'" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try

        Try
            'Libary
            RPackPath = IO.Path.Combine(My.Settings.myRPath, "library")
            If Not IO.Directory.Exists(RPackPath) Then
                MsgBox("Path doesn't exist '" & RPackPath & "'", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The library path goes inside R string literals, where a backslash starts an escape,
            ' so it uses forward slashes.
            RPackPath = Replace(RPackPath, "\", "/")
        Catch ex As Exception
            MsgBox("IO error accessing '" & RPackPath & "'" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try


        ODialog = New OpenFileDialog
        With ODialog
            .Multiselect = False
            .Filter = "Package files (*.gz)|*.gz|Package files (*.zip)|*.zip"
            ' Cancelling the dialog leaves without writing any file.
            If Not .ShowDialog = Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            ' With Multiselect off this array holds one name, but the loop below would handle
            ' several.
            filenames = .FileNames
        End With

        With packages
            For Each filename In filenames
                ' The package name is the text before the first underscore: "mypkg_1.2.3.tar.gz"
                ' loses ".gz" to give "mypkg_1.2.3.tar", which splits to "mypkg"; "mypkg_1.2.zip"
                ' also gives "mypkg".
                CurrentPackage = System.IO.Path.GetFileNameWithoutExtension(filename).Split("_"c).First
                filename = Replace(filename, "\", "/")
                .Add("")
                .Add("print(""Target Package  '" & CurrentPackage & "'"")")
                PackInfo = "print(paste(""Package version to de-install"", packageVersion("
                PackInfo &= """" & CurrentPackage & """" & ")))"
                .Add(PackInfo)
                PackInfo = "remove.packages(""" & CurrentPackage & """"
                PackInfo &= ",lib=""" & RPackPath & """" & ")"
                .Add(PackInfo)
                PackInfo = "install.packages(""" & filename & """,type="
                ' A ".tar" anywhere in the path selects a source install; anything else, such as a
                ' .zip, is installed as a Windows binary.
                If filename.Contains(".tar") Then
                    PackInfo &= """source"""
                Else
                    PackInfo &= """win.binary"""
                End If
                PackInfo &= ",lib=""" & RPackPath & """" & ")"
                .Add(PackInfo)
                PackInfo = "print(paste(""Package updated to version   "", packageVersion("
                PackInfo &= """" & CurrentPackage & """" & ")))"
                .Add(PackInfo)
            Next
            ' par(ask=TRUE) is added once, after all packages.
            .Add("par(ask=TRUE)")
            .Add("")
        End With

        'write  
        Try
            ' The batch file names UpdatePackages.r without a folder, so the batch has to run with
            ' the working folder as its current directory, as set below.
            System.IO.File.WriteAllLines(System.IO.Path.Combine(My.Settings.myWorkingDir, "UpdatePackages.r"), packages.ToArray)
        Catch ex As Exception
            MsgBox("IO error writing '" & System.IO.Path.Combine(My.Settings.myWorkingDir, "UpdatePackages.r") & "'" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        'bat-file
        With packages
            ' The same list is reused for the batch file's lines.
            .Clear()
            .Add("echo off")
            ' The single ">" truncates any old log; every later line appends with ">>".
            .Add("echo. Update 'R' packages > UpdatePackages.log ")
            .Add("echo. 'R'-path     : " & My.Settings.myRPath & ">> UpdatePackages.log")
            ' filenames has at least one entry here because the dialog returned OK.
            .Add("echo. Package-Path : " & filenames.First & ">> UpdatePackages.log")
            .Add("""" & Rscript & """ UpdatePackages.r >> UpdatePackages.log")
            .Add("pause")
        End With
        'write  
        Try
            System.IO.File.WriteAllLines(System.IO.Path.Combine(My.Settings.myWorkingDir, "UpdatePackages.bat"), packages.ToArray)
        Catch ex As Exception
            MsgBox("IO error writing '" & System.IO.Path.Combine(My.Settings.myWorkingDir, "UpdatePackages.bat") & "'" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try

        'Run file
        With taskInfo
            .WorkingDirectory = My.Settings.myWorkingDir
            .FileName = "UpdatePackages.bat"
            .WindowStyle = ProcessWindowStyle.Normal
            ' Shell execution launches the .bat; WaitForExit blocks this form until the console
            ' closes, which the trailing "pause" holds open until a key is pressed.
            .UseShellExecute = True
        End With
        With myTask
            .StartInfo = taskInfo
            .Start()
            .WaitForExit()
        End With
        ' The log opens in whatever program the shell associates with .log files.
        System.Diagnostics.Process.Start(System.IO.Path.Combine(My.Settings.myWorkingDir, "UpdatePackages.log"))
    End Sub
    ''' <summary>
    ''' Any exception while showing the script viewer is reported as there being no scripts.
    ''' </summary>
    Private Sub tsmiRScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRScript.Click
        Dim tmpScript As New frmViewScript
        Try
            tmpScript.ShowDialog()
        Catch ex As Exception
            MsgBox("No Scripts defined!", vbOKOnly + vbExclamation)
        End Try

    End Sub
    Private Sub tsmiPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPath.Click
        Dim projectSt As New frmSettings
        projectSt.initSystemPaths()
        projectSt.ShowDialog()
    End Sub
    ''' <summary>
    ''' Saves the scripts, writes StartRScript.bat into the trial folder, then runs Rscript directly
    ''' for each script in turn, first deleting that script's old .kgo and .kgg result files.
    ''' </summary>
    Private Sub tsmiRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRun.Click
        Dim batchFile As String = ""
        Dim BatchContent As New List(Of String)
        Dim rProcess As Process
        Dim RScriptPath As String = ""

        batchFile = IO.Path.Combine(MySettings.ProjectSettings.TrialPath, "StartRScript.bat")
        RScriptPath = IO.Path.Combine(My.Settings.myRPath, "bin\i386\Rscript.exe")
        Try
            ' If this first save throws, the handler leaves silently; only a failure of the second
            ' save below gives a reason.
            frmViewScript.tsmiSave_Click(Me, Nothing)
        Catch ex As Exception
            Exit Sub
        End Try

        'write script sequence to batch file to start Rscript
        Try
            frmViewScript.tsmiSave_Click(Me, Nothing)
        Catch ex As Exception
            If frmViewScript.RScripts.Count = 0 Then
                MsgBox("No scripts to run", MsgBoxStyle.Critical, "No Scripts")
            Else
                MsgBox("Can't save R-scripts" & vbCrLf & "Check paths", MsgBoxStyle.Exclamation)
            End If
            Exit Sub
        End Try

        Try
            If frmViewScript.RScripts.Count = 0 Then
                MsgBox("No scripts to run", MsgBoxStyle.Critical, "No Scripts")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Error in getting 'R' scripts" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End Try
        With BatchContent
            For Each Scr As RScript In frmViewScript.RScripts
                ' Each script gets a drive switch before "cd" so the batch works from another
                ' drive: "D:\Trials\StartRScript.bat" yields "D:".
                .Add(batchFile.Substring(0, 1) & ":")
                .Add("cd " & System.IO.Path.GetDirectoryName(batchFile))
                ' Scr.FileName has no extension, so ".R" is appended and the whole name quoted.
                .Add("""" & RScriptPath & """ """ & Scr.FileName & ".R""")
                .Add("Pause")
            Next
        End With


        ' re-write
        Try
            ' The batch file is only written here; the loop below starts Rscript directly instead
            ' of running it.
            System.IO.File.WriteAllLines(batchFile, BatchContent.ToArray)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        Dim rStartInfo As New System.Diagnostics.ProcessStartInfo

        'Runs R-Scripts
        With rStartInfo

            .FileName = RScriptPath
            .WorkingDirectory = IO.Path.GetDirectoryName(batchFile)
        End With

        For Each Scr As RScript In frmViewScript.RScripts
            Try
                ' ChangeExtension adds an extension to an extension-less name, so "trial1" becomes
                ' "trial1.kgo", looked up in the trial folder.
                If System.IO.File.Exists(System.IO.Path.Combine(rStartInfo.WorkingDirectory, System.IO.Path.ChangeExtension(Scr.FileName, "kgo"))) Then
                    System.IO.File.Delete(System.IO.Path.Combine(rStartInfo.WorkingDirectory, System.IO.Path.ChangeExtension(Scr.FileName, "kgo")))
                    tsStatusLabel.Text = "Old result file deleted : " & System.IO.Path.ChangeExtension(Scr.FileName, "kgo")

                End If
                If System.IO.File.Exists(System.IO.Path.Combine(rStartInfo.WorkingDirectory, System.IO.Path.ChangeExtension(Scr.FileName, "kgg"))) Then
                    System.IO.File.Delete(System.IO.Path.Combine(rStartInfo.WorkingDirectory, System.IO.Path.ChangeExtension(Scr.FileName, "kgg")))
                    tsStatusLabel.Text = "Old result file deleted : " & System.IO.Path.ChangeExtension(Scr.FileName, "kgg")
                End If
            Catch ex As Exception
                ' Answering Yes runs the script even though its old results could not be deleted.
                If MsgBox("Can't delete old result files (*.kgg & *.kgo)" & vbCrLf & ex.Message & vbCrLf & "Continue anyway?", MsgBoxStyle.YesNo, "IO-Error") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End Try
            rProcess = New Process
            Try
                With rProcess

                    ' rStartInfo is shared across iterations, so only Arguments changes per script.
                    ' The name is quoted for spaces, and ".R" is appended because FileName carries
                    ' no extension.
                    rStartInfo.Arguments = """" & Scr.FileName & ".R"""
                    .StartInfo = rStartInfo
                    .Start()
                    ' Scripts run one after another; each process is waited on and disposed before
                    ' the next starts.
                    .WaitForExit()
                    .Dispose()
                End With
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
        Next
        ' Clears the last "Old result file deleted" message once all scripts have run.
        tsStatusLabel.Text = ""

    End Sub
    ''' <summary>
    ''' Starts the result viewer next to the application executable, passing the quoted .R paths of
    ''' scripts whose .R, .kgo and .kgg files all exist; scripts missing any of these are reported
    ''' and skipped.
    ''' </summary>
    Private Sub tsmiResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiResults.Click
        Dim viewerPath As String = ""
        Dim scriptList As New List(Of String)
        Dim myTask As New Process
        Dim RScript As String = ""
        Dim taskInfo As New ProcessStartInfo
        Try
            viewerPath = IO.Path.Combine(My.Application.Info.DirectoryPath, "KinGUIIResultViewer.exe")
        Catch ex As Exception
        End Try
        ' viewerPath stays "" only if building the path threw.
        If viewerPath = "" OrElse Not IO.File.Exists(viewerPath) Then
            MsgBox("No Viewer installed", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            If frmViewScript.RScripts.Count <> 0 Then
                For Each Scr In frmViewScript.RScripts

                    ' The trial folder is read from frmStart.Main.MySettings here, not from this
                    ' form's MySettings.
                    RScript = IO.Path.Combine(frmStart.Main.MySettings.ProjectSettings.TrialPath, Scr.FileName & ".R")
                    If IO.File.Exists(RScript) AndAlso _
                    IO.File.Exists(System.IO.Path.ChangeExtension(RScript, "kgo")) AndAlso _
                    IO.File.Exists(System.IO.Path.ChangeExtension(RScript, "kgg")) Then
                        scriptList.Add("""" & IO.Path.Combine(frmStart.Main.MySettings.ProjectSettings.TrialPath, Scr.FileName & ".R") & """")
                    Else
                        MsgBox("No Results found for " & RScript, MsgBoxStyle.Exclamation)
                    End If
                Next
                ' Paths are joined with spaces and each is quoted; if none qualify, the viewer
                ' still starts with an empty argument list.
                taskInfo.Arguments = Join(scriptList.ToArray, " ")
            Else
                taskInfo.Arguments = ""
            End If
        Catch ex As Exception
            'error 
            Exit Sub
        End Try
        With taskInfo
            .FileName = viewerPath
            ' The viewer is started directly and not waited on, so this form stays usable while it
            ' runs.
            .UseShellExecute = False
        End With
        myTask.StartInfo = taskInfo
        myTask.Start()
    End Sub
#End Region
End Class
