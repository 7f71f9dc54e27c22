' Builds a modal about box listing the product, version, computer name, network availability and
' operating system, and checks a ClickOnce network deployment for updates. CheckNewVersion is the
' shared step. The Shown handler uses it only to report whether a newer version exists. The update
' button goes through InstallUpdateSyncWithInfo, which repeats the check, asks for confirmation,
' then installs and restarts. Both paths write to rtbUpdate, where CheckNewVersion may already
' have appended error text.
Imports ComponentFactory.Krypton.Toolkit
Imports System.Deployment.Application
Imports velvatix.Helper
Public NotInheritable Class infoDialog
   Private Sub infoDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
      Dim infoText As New Text.StringBuilder
      infoText.AppendLine(" SPC Technology ")
      infoText.AppendLine(" Copyright ® 2008. 1960/2008/QTG ")
      infoText.AppendLine("----------------------------------------------------")
      infoText.AppendLine("12 Sample Road, District 1, Example City")
      infoText.AppendLine("http://www.spc-technology.example")
      infoText.AppendLine("contact@spc-technology.example")
      ' Each label format goes through SatResourceProxy.ResStr before formatting. AppendFormat
      ' adds no line break, hence the AppendLine after each entry.
      infoText.AppendFormat(SatResourceProxy.ResStr("Product: {0}"), My.Application.Info.ProductName)
      infoText.AppendLine()
      infoText.AppendFormat(SatResourceProxy.ResStr("Version:  {0}"), My.Application.Info.Version.ToString)
      infoText.AppendLine()
      infoText.AppendFormat(SatResourceProxy.ResStr("Computer Name:  {0}"), My.Computer.Name)
      infoText.AppendLine()
      infoText.AppendFormat(SatResourceProxy.ResStr("Network is Available:  {0}"), My.Computer.Network.IsAvailable)
      infoText.AppendLine()
      infoText.AppendFormat(SatResourceProxy.ResStr("Operating System:  {0}, {1},{2}"), My.Computer.Info.OSFullName, My.Computer.Info.OSPlatform, My.Computer.Info.OSVersion)
      infoText.AppendLine()


      txtEnviromentInfo.Text = infoText.ToString
      ' The running version is also shown as the header's extra text.
      lbHeader.Values.ExtraText = My.Application.Info.Version.ToString

   End Sub
   ''' <summary>
   ''' Any key that reaches the form's KeyDown closes the dialog.
   ''' </summary>
   Private Sub infoDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
      Me.Close()
   End Sub
#Region "Update"
   ''' <summary>
   ''' Returns Nothing when the application is not network-deployed or when either caught exception
   ''' occurs. Other exceptions from the check propagate to the caller.
   ''' </summary>
   Private Function CheckNewVersion() As UpdateCheckInfo
      Dim info As UpdateCheckInfo = Nothing
      If (ApplicationDeployment.IsNetworkDeployed) Then
         Dim ad As ApplicationDeployment = ApplicationDeployment.CurrentDeployment
         Try
            info = ad.CheckForDetailedUpdate()
         Catch dde As DeploymentDownloadException
            ' Errors are appended rather than assigned, so earlier text in rtbUpdate is kept.
            rtbUpdate.Text &= "Cannot reach update URL. " & vbLf & vbLf & _
                     "Check your network connection or try again later." & _
                     " Error: " & dde.Message
         Catch ioe As InvalidOperationException
            rtbUpdate.Text &= "Not support update online." & " Error : " & ioe.Message
         End Try
      End If
      Return info
   End Function
   Private Sub InstallUpdateSyncWithInfo()
      Dim info As UpdateCheckInfo = CheckNewVersion()

      ' A failed check and an absent update both end here with the same appended message.
      If info Is Nothing OrElse Not info.UpdateAvailable Then
         rtbUpdate.Text &= "No update available"
      Else
         Dim AvailableVersion As String = info.AvailableVersion.ToString
         Dim CurrentVersion As String = My.Application.Info.Version.ToString
         If info.AvailableVersion <= My.Application.Info.Version Then
            rtbUpdate.Text = String.Format("Current version {0} is newer than the online version {1}. No update required", CurrentVersion, AvailableVersion)
            Return
         End If
         Dim bytes As Long = info.UpdateSizeBytes
         ' Only an OK result proceeds. The {2:#,###} format groups the size, so 1234567 bytes
         ' shows as 1,234,567.
         If ConfirmDialog.Confirm("Version {0} is available. Do you want to download and update your Lanletec {1} now ? (You will need to download {2:#,###} bytes.", AvailableVersion, CurrentVersion, bytes) = Windows.Forms.DialogResult.OK Then
            ' Indicate that the application is updating itself.
            rtbUpdate.Text = String.Format("Lanletec is starting update to new version {0} and restart when finish{1}", info.AvailableVersion.ToString, Environment.NewLine)
            ' Install the new version of the application.

            Try
               Dim ad As ApplicationDeployment = ApplicationDeployment.CurrentDeployment
               ' Update downloads and applies the new version synchronously. Only
               ' DeploymentDownloadException is caught here, so other failures propagate out of
               ' the click handler.
               ad.Update()
               rtbUpdate.Text &= "Lanletec has been updated. Restarting now"
               ' Restart is reached only after Update returns without throwing.
               Application.Restart()
            Catch dde As DeploymentDownloadException
               rtbUpdate.Text &= String.Format("Can not update. Error: {0}", dde.Message)
               Exit Sub
            End Try

         End If
      End If
   End Sub
#End Region
   Private Sub infoDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
      ' Snapshot of the box text, taken so that error text added by the check can be detected
      ' afterwards.
      Dim priorText As String = rtbUpdate.Text
      Dim info As UpdateCheckInfo = CheckNewVersion()
      Dim newinfo As New Text.StringBuilder
      If Not info Is Nothing AndAlso info.UpdateAvailable Then
         newinfo.AppendFormat("Online version {0} is available now", info.AvailableVersion.ToString)
         newinfo.AppendLine()
         ' Reached only when the deployment reports an update. If the local version is equal or
         ' higher, no update is advised.
         If My.Application.Info.Version >= info.AvailableVersion Then
            newinfo.AppendFormat("Current version {0} is newer than the online version. No update required", My.Application.Info.Version.ToString)
            newinfo.AppendLine()
         Else
            newinfo.AppendFormat("Recommend update new version after working hour")
            newinfo.AppendLine()
         End If
      Else
         newinfo.AppendFormat("Lanletec have no new update available")
      End If
      ' Keeps any error text CheckNewVersion appended; otherwise shows the check result.
      If rtbUpdate.Text = priorText Then rtbUpdate.Text = newinfo.ToString
   End Sub
   ''' <summary>
   ''' The dialog closes once the update attempt returns, including when nothing was installed or
   ''' the user declined.
   ''' </summary>
   Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
      InstallUpdateSyncWithInfo()

      Me.Close()
   End Sub
   ''' <summary>
   ''' This header button only closes the dialog.
   ''' </summary>
   Private Sub ButtonSpecAny1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSpecAny1.Click
      Me.Close()
   End Sub
End Class
