Imports System.Security.Cryptography.X509Certificates
Imports ApplicationInstallerHelper
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' ApplicationInstallerHelper (005): Installer1 run by its host, InstallUtil, with /DIR= naming the
''' product folder (here the test folder, which holds Database\PCS.mdb).
''' </summary>
Public Class InstallerTests

    Private Shared Sub Host(ByVal uninstall As Boolean)
        ' Installer1 reads the certificate from the system folder when it is made.
        IO.File.Copy(IO.Path.Combine(Application.StartupPath, "DORMELIA.cer"), Environment.GetFolderPath(Environment.SpecialFolder.System) & "\DORMELIA.cer", True)
        InstallUtil.Run(New Installer1(), {"/DIR=" & Application.StartupPath}, uninstall)
    End Sub

    Private Shared Function InStores(ByVal cert As X509Certificate2) As Boolean()
        Return {StoreName.TrustedPublisher, StoreName.TrustedPeople, StoreName.Root, StoreName.AuthRoot, StoreName.CertificateAuthority, StoreName.My, StoreName.AddressBook}.Select(
            Function(name)
                Using store As New X509Store(name, StoreLocation.LocalMachine)
                    store.Open(OpenFlags.ReadOnly)
                    Return store.Certificates.Find(X509FindType.FindByThumbprint, cert.Thumbprint, False).Count > 0
                End Using
            End Function).ToArray()
    End Function

    <Fact>
    Public Sub CertificateIsInTheStoresAfterInstallAndGoneAfterUninstall()
        Using kit As New CleanUpKit()
            Dim cert As New X509Certificate2(IO.Path.Combine(Application.StartupPath, "DORMELIA.cer"))
            Host(False)
            Assert.All(InStores(cert), Sub(found) Assert.True(found))
            Host(True)
            Assert.All(InStores(cert), Sub(found) Assert.False(found))
        End Using
    End Sub

    <Fact>
    Public Sub UninstallRemovesRunValueAndCleansRestrictedAccount()
        Const run As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        Using kit As New CleanUpKit("iakid", "iafree")
            kit.Restrict("iakid")
            Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(run)
                k.SetValue("EvreRen", "EvreRen.exe")
            End Using
            Host(True)
            Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(run)
                Assert.Null(k.GetValue("EvreRen"))
            End Using
            Assert.True(kit.Cleaned("iakid"))
            Assert.True(kit.Untouched("iafree"))
        End Using
    End Sub
End Class
