' Copies one of two Excel templates from the application's Template folder to a folder and file
' name the user chose, then logs the action and opens the copy. ExportData drives the flow. It
' first calls CheckFolderExists, which can create the target folder and add an Everyone read rule
' through AddDirectorySecurity. Only after that check passes does it copy the file, write an audit
' entry, close the form and launch the workbook through the shell. Progress and messages are shown
' on the form that is passed in.
Imports System.Windows.Forms
Imports System.Data

Public Class clsGenerateTemplate
    Inherits clsData

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function


    Public Overloads Function gf_IntializeForm(ByRef inform As FinDefTax.T_GenerateTemplate) As Boolean

    End Function

    Public Function ExportData(ByRef inForm As FinDefTax.T_GenerateTemplate) As Boolean

        Try

            Dim sStatus As String

            ' When the folder check fails, nothing is copied, logged or opened, and the method
            ' falls through to its end.
            If CheckFolderExists(inForm.txtLocation.Text) Then

                ' A maximum of 5 with an increment of 2 leaves the bar at 40% while the copy runs;
                ' the bar is reset to 0 once the audit entry is written.
                inForm.ProgressBar.Maximum = 5
                inForm.ProgressBar.Increment(2)

                ' sStatus carries the chosen option's caption into the audit record. If neither
                ' option is checked, it stays empty, no file is copied, and the audit entry is
                ' still attempted.
                sStatus = ""
                If inForm.rdbtnCAD.Checked = True Then
                    sStatus = inForm.rdbtnCAD.Text

                    ' File.Copy without the overwrite flag throws if the target file already
                    ' exists, and the Catch below reports that as "FileExist".
                    System.IO.File.Copy(Application.StartupPath & "\Template\ImportCapitalAllowanceDetail.xls", inForm.txtLocation.Text & "\" & inForm.txtFileName.Text & ".xls")
                ElseIf inForm.rdbtnQ.Checked = True Then
                    sStatus = inForm.rdbtnQ.Text
                    System.IO.File.Copy(Application.StartupPath & "\Template\ImportQualiAndNon.xls", inForm.txtLocation.Text & "\" & inForm.txtFileName.Text & ".xls")
                End If

                ' If the audit insert fails, the method returns False before the success message,
                ' the form closing and the launch.
                If clsExtended.gf_AuditTrialInsert(inform.Name, inForm.txtLocation.Text & "\" & inForm.txtFileName.Text & ".xls", sStatus, "", "", "", "", "", "", "", "", "", "", "Process", False) = False Then
                    ExportData = False
                    Exit Function
                End If
                inform.ProgressBar.Value = 0
                gclsError.gf_ErrorHandler("GenerateSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)

                Dim objProcess As New System.Diagnostics.Process()
                Dim objStartInfo As New System.Diagnostics.ProcessStartInfo(inForm.txtLocation.Text & "\" & inForm.txtFileName.Text & ".xls")
                ' With UseShellExecute, Windows opens the .xls in whatever program is registered
                ' for that extension.
                objStartInfo.UseShellExecute = True
                objStartInfo.WindowStyle = ProcessWindowStyle.Normal
                objProcess.StartInfo = objStartInfo

                ' The form is closed as unmodified before the workbook process starts.
                clsData.gf_CloseForm(inform, clsData.Modified.Clean)
                objProcess.Start()

            End If

        Catch ex As Exception
            ' Every exception here, whatever its cause, resets the bar and shows the "FileExist"
            ' message.
            inform.ProgressBar.Value = 0
            gclsError.gf_ErrorHandler("FileExist", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
        End Try



    End Function


    ''' <summary>
    ''' Creates a missing folder and grants Everyone read access. Returns False only if the folder
    ''' could not be made (its access rule is Windows-only; the folder serves without it).
    ''' </summary>
    Public Function CheckFolderExists(ByVal sDBPath As String)
        If System.IO.Directory.Exists(sDBPath) = False Then
            Try
                System.IO.Directory.CreateDirectory(sDBPath)
                AddDirectorySecurity(sDBPath, "Everyone", Security.AccessControl.FileSystemRights.Read, Security.AccessControl.AccessControlType.Allow)
                CheckFolderExists = True
            Catch e As Exception
                Dim errorMessage As String
                errorMessage = e.ToString()
                ' Checking the disk again is how a failure after creation, such as in
                ' AddDirectorySecurity, still returns True.
                CheckFolderExists = System.IO.Directory.Exists(sDBPath)
            End Try
        Else
            CheckFolderExists = True
        End If
    End Function
    ''' <summary>
    ''' Reads the directory's current access list, appends one rule for the named account and writes
    ''' the list back, so existing rules are kept. Any failure throws to the caller.
    ''' </summary>
    Private Sub AddDirectorySecurity(ByVal FileName As String, ByVal Account As String,
         ByVal Rights As Security.AccessControl.FileSystemRights, _
         ByVal ControlType As Security.AccessControl.AccessControlType)
        ' Get a DirectoryInfo object.
        Dim dInfo As New System.IO.DirectoryInfo(FileName)
        ' Get a DirectorySecurity object that represents the
        ' current security settings.
        Dim dSecurity As Security.AccessControl.DirectorySecurity = dInfo.GetAccessControl()
        ' Add the FileSystemAccessRule to the security settings.
        dSecurity.AddAccessRule(New System.Security.AccessControl. _
              FileSystemAccessRule(Account, Rights, ControlType))
        ' Set the new access settings.
        dInfo.SetAccessControl(dSecurity)
    End Sub

End Class
