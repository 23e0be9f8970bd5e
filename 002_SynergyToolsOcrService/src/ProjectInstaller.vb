' Registers the OCR program as a Windows service that runs under the LocalSystem account and
' starts automatically, and it controls whether the service is running around installation. The
' installer framework calls Install and then Commit, and Commit starts the service if it is
' stopped. Before removal, OnBeforeUninstall stops the service if it is running. Both methods
' share one ServiceController aimed at the local machine, and the service name strings in
' InitializeComponent, Commit and OnBeforeUninstall must all match.
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.ServiceProcess
Imports System.Security.Permissions

<System.ComponentModel.RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ServiceProcessInstaller1 As ServiceProcessInstaller
    Friend WithEvents ServiceInstaller1 As ServiceInstaller
    ''' <summary>
    ''' Shared by Commit and OnBeforeUninstall, and bound to a machine and a service name only when
    ''' those methods run.
    ''' </summary>
    Private controller As New ServiceController()

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do Not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceProcessInstaller1 = New System.ServiceProcess.ServiceProcessInstaller()
        Me.ServiceInstaller1 = New System.ServiceProcess.ServiceInstaller()
        '
        'ServiceProcessInstaller1
        '
        Me.ServiceProcessInstaller1.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.ServiceProcessInstaller1.Password = Nothing
        Me.ServiceProcessInstaller1.Username = Nothing
        '
        'ServiceInstaller1
        '
        Me.ServiceInstaller1.DisplayName = "Synergy Tools Ocr Service"
        Me.ServiceInstaller1.ServiceName = "Synergy Tools Ocr Service"
        Me.ServiceInstaller1.StartType = System.ServiceProcess.ServiceStartMode.Automatic
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.ServiceProcessInstaller1, Me.ServiceInstaller1})

    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    <SecurityPermissionAttribute(SecurityAction.Demand)> _
    Public Overrides Sub Commit(ByVal savedState As IDictionary)

        MyBase.Commit(savedState)

        ' "." means the local computer, and the name must equal ServiceInstaller1.ServiceName or
        ' Status cannot find the service.
        controller.MachineName = "."
        controller.ServiceName = "Synergy Tools Ocr Service"

        If controller.Status.Equals(ServiceControllerStatus.Stopped) Then
            Try
                controller.Start()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If

    End Sub
    Protected Overrides Sub OnBeforeUninstall(ByVal savedState As IDictionary)

        ' The outer empty Catch lets uninstall go on when the status cannot be read, for example
        ' when the service is not registered.
        Try
            controller.MachineName = "."
            controller.ServiceName = "Synergy Tools Ocr Service"

            If controller.Status.Equals(ServiceControllerStatus.Running) Then
                Try
                    controller.Stop()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End If

        Catch
        End Try

    End Sub


    Public Overrides Sub Install(ByVal stateSaver As IDictionary)

        MyBase.Install(stateSaver)

    End Sub

    Public Overrides Sub Rollback(ByVal savedState As IDictionary)

        If savedState Is Nothing Then Exit Sub

        MyBase.Rollback(savedState)

    End Sub
    Public Overrides Sub Uninstall(ByVal savedState As IDictionary)

        If savedState Is Nothing Then Exit Sub
        MyBase.Uninstall(savedState)

    End Sub


End Class
