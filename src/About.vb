' Shows an About dialog: on load it fills the window caption and title label with the running
' assembly's name and the version label with its product version; two link labels each open a
' fixed web page through the shell.
Imports System.Reflection
Imports System.Diagnostics

Public Class About

    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & Assembly.GetExecutingAssembly().GetName().Name
        Me.lblTitle.Text = Assembly.GetExecutingAssembly().GetName().Name

        ' Reads the version resource of the assembly's file on disk, so this shows ProductVersion
        ' rather than GetName().Version.
        Me.lblVersion.Text = "Version " + FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly().Location).ProductVersion
    End Sub

    Private Sub Linkhome_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Linkhome.LinkClicked
        System.Diagnostics.Process.Start("http://homepage.example/railtools/")
    End Sub

    Private Sub LinkPerry_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkPerry.LinkClicked
        System.Diagnostics.Process.Start("http://www.perecli.com/rrauto/")
    End Sub
End Class
