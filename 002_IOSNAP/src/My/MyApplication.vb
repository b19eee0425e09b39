Imports System.IO
Imports System.Deployment.Application
Imports System.Reflection
Imports System.Environment
Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' This is called when the application starts up, right before the first form is shown.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>

        Private Sub MyApplication_Startup(ByVal sender As System.Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            'Check to see if the desktop shortcut exists.  This does not happen with ClickOnce applications until
            'the first reboot after installation
            CheckForShortcut()
        End Sub

        ''' <summary>
        ''' Copies the Application manifest file from the start menu 
        ''' to the desktop.  This works around the known
        ''' issue of no desktop shortcut until the computer is restarted
        ''' after an initial ClickOnce application installation.  
        ''' </summary>
        ''' <remarks>Imports System.Deployment.Application
        ''' Imports System.Reflection
        ''' Imports System.Environment
        ''' Copy the shortcut from the programs menu to the desktop
        ''' </remarks>
        Private Shared Sub CheckForShortcut()
            'NOTE:  MUST ADD Imports System.Deployment Reference to My Project
            If ApplicationDeployment.IsNetworkDeployed() Then
                ' CurrentDeployment throws when the application is not ClickOnce-deployed, so it
                ' is read only after the IsNetworkDeployed check.
                Dim ad As ApplicationDeployment = ApplicationDeployment.CurrentDeployment
                ' IsFirstRun is true only on the first launch after an install or update, so the
                ' shortcut is copied once per deployed version.
                If ad.IsFirstRun Then
                    ' get the company name from the assembly info
                    Dim asm As Assembly = Assembly.GetExecutingAssembly()
                    Dim company As String = String.Empty
                    Dim title As String = String.Empty
                    If Attribute.IsDefined(asm, GetType(AssemblyCompanyAttribute)) Then
                        Dim ascompany As AssemblyCompanyAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute)
                        company = ascompany.Company
                    End If
                    ' The assembly description, not its title, must match the shortcut's file
                    ' name.
                    If Attribute.IsDefined(asm, GetType(AssemblyDescriptionAttribute)) Then
                        Dim asTitle As AssemblyDescriptionAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyDescriptionAttribute)), AssemblyDescriptionAttribute)
                        title = asTitle.Description
                    End If
                    ' If either attribute is missing or empty, the paths cannot be built, so the
                    ' copy is skipped.
                    If company.Length > 0 AndAlso title.Length > 0 Then
                        Dim desktopLocation As String = String.Empty
                        desktopLocation = GetFolderPath(SpecialFolder.Desktop) + "\" + title + ".appref-ms"
                        Dim startMenuLocation As String = String.Empty
                        ' With company C and title T: <Programs>\C\T.appref-ms is copied to
                        ' <Desktop>\T.appref-ms.
                        startMenuLocation = GetFolderPath(SpecialFolder.Programs) + "\" + company + "\" + title + ".appref-ms"
                        ' Overwrite is True, so an existing desktop shortcut is replaced.
                        System.IO.File.Copy(startMenuLocation, desktopLocation, True)
                    End If

                End If
            End If
        End Sub

    End Class
End Namespace
