' Builds the process-account installer and the service installer, then registers both in
' Installers; the constructor triggers this setup, and Dispose tears down the components
' container.
Imports System.ComponentModel
Imports System.Configuration.Install
''' <summary>
''' RunInstaller(True) lets the installer tool discover this class. The service runs as LocalSystem,
''' so Username and Password stay Nothing, and it starts automatically.
''' </summary>
<RunInstaller(True)> _
Public Class ProjectInstaller
    Inherits Installer

    'Installer 重写 Dispose，以便清理组件列表。 
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so base cleanup still runs even if disposing the components
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '安装程序所必需的 
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是安装程序所必需的。 
    '可以使用安装程序修改它。不要使用代码编辑器修改它。 
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceProcessInstaller1 = New System.ServiceProcess.ServiceProcessInstaller
        Me.ServiceInstaller1 = New System.ServiceProcess.ServiceInstaller
        '
        'ServiceProcessInstaller1
        '
        Me.ServiceProcessInstaller1.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.ServiceProcessInstaller1.Password = Nothing
        Me.ServiceProcessInstaller1.Username = Nothing
        '
        'ServiceInstaller1
        '
        Me.ServiceInstaller1.Description = "此服务的启动校验服务安全帐户登陆。"
        Me.ServiceInstaller1.DisplayName = "Server Security"
        Me.ServiceInstaller1.ServiceName = "ServerSecurity"
        Me.ServiceInstaller1.StartType = System.ServiceProcess.ServiceStartMode.Automatic
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.ServiceProcessInstaller1, Me.ServiceInstaller1})

    End Sub

    Friend WithEvents ServiceProcessInstaller1 As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents ServiceInstaller1 As System.ServiceProcess.ServiceInstaller

    ''' <summary>
    ''' InitializeComponent must run here so Installers holds both installers before any install
    ''' action uses them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '此调用是安装程序设计器所必需的。 
        InitializeComponent()

    End Sub

End Class
