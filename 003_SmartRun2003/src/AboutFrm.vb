Imports Microsoft.Win32.Registry

Public Class AboutFrm
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    Dim localmachine, software, microsofts, winds, curf As Microsoft.Win32.RegistryKey

    '修改的登记项属localmachine /software/microsoft/window NT/version

    Public Sub New()
        MyBase.New()
        ' Opens HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion read-only, one level at a time.
        Me.localmachine = Microsoft.Win32.Registry.LocalMachine
        Me.software = localmachine.OpenSubKey("SOFTWARE", False)
        Me.microsofts = software.OpenSubKey("Microsoft", False)
        Me.winds = microsofts.OpenSubKey("Windows NT", False)
        Me.curf = winds.OpenSubKey("CurrentVersion", False)

        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
    End Sub

#End Region

    Private Sub AboutFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both labels read the key opened in the constructor, so it stays open until Load and is closed there.
        Me.pername.Text = Me.curf.GetValue("RegisteredOwner")
        Me.percom.Text = Me.curf.GetValue("RegisteredOrganization")
        Me.curf.Close()
        Me.winds.Close()
        Me.microsofts.Close()
        Me.software.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
