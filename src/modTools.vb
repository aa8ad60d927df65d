Imports System.Deployment.Application
Imports Microsoft.Win32
Imports System.IO
Imports System.Deployment.Application.ApplicationDeployment

Module modTools

    ' This goes through each installed application on the system
    ' to match the product name from Visual Studio. (If these do not
    ' match, this will have no effect).
    ' It then sets the icon in the "Add/Remove Applications" in the 
    ' Control Panel to the icon file which lives next to the executable.
    Friend Sub SetAppWizIcon()

        'Only do this if the app is deployed. If not, the
        'favicon.ico file will not be present.
        If ApplicationDeployment.IsNetworkDeployed Then
            Try

                Dim sIcon As String = Path.Combine(Application.StartupPath, "favicon.ico")

                'Do not update the icon if it does not exist.
                If Not File.Exists(sIcon) Then Exit Sub

                Using oReg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall")
                    If oReg Is Nothing Then Exit Sub

                    ' Only the first entry whose DisplayName is exactly "MyProductName" gets the icon.
                    ' Any error opening or writing a subkey lands in the Catch and is shown as text.
                    For Each sSubKey As String In oReg.GetSubKeyNames
                        Using oKey As RegistryKey = oReg.OpenSubKey(sSubKey, True)
                            Dim oName As Object = oKey.GetValue("DisplayName")

                            If Not oName Is Nothing Then
                                If oName.ToString = "MyProductName" Then
                                    oKey.SetValue("DisplayIcon", sIcon)
                                    Exit For
                                End If
                            End If
                        End Using
                    Next sSubKey
                End Using

            Catch eX As Exception
                MessageBox.Show(eX.ToString)
            End Try
        Else
            ' Reached for any launch that is not a ClickOnce network deployment, such as running
            ' from the debugger.
            MessageBox.Show("Icon not set. Deployment variables incorrect. Network Deployed = " & IsNetworkDeployed.ToString & ".")
        End If


    End Sub
End Module
