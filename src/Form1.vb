' Checks at startup whether this machine is set up for the v5 site that btnLaunchv5 opens. On an
' NT 5.x system it reads the update policy registry values and the version of wuweb.dll in the
' system directory, shows each result in labels, and sets a colored status. The wuServer field
' filled during loading is reused for the final readiness test, and the status label's text is
' read back by its click handler.
Imports Microsoft.Win32
Imports System.IO

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Read once when the form is built; only Major is used, and 5 covers Windows 2000, XP and
    ''' Server 2003.
    ''' </summary>
    Dim osVer As System.Version = Environment.OSVersion.Version
    ''' <summary>
    ''' Filled only when the policy key exists. Otherwise both stay Nothing, which VB compares equal
    ''' to an empty string, so the readiness test fails.
    ''' </summary>
    Dim wuServer, wuStatusServer As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If osVer.Major = 5 Then
            Dim keyPath As String = "SOFTWARE\Policies\Microsoft\Windows\WindowsUpdate"
            ' Opened read-only (False); a missing key gives Nothing instead of throwing.
            Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(keyPath, _
       False)
            If regKey Is Nothing Then
                lblWSUSRegistry.Text &= "False"
            Else
                wuServer = regKey.GetValue("WUServer")
                wuStatusServer = regKey.GetValue("WUStatusServer")
                ' Both values must equal the same server address; a key with only one of them set
                ' still reports False.
                If wuServer = "http://legacyupdate.net/v6/" And wuStatusServer = "http://legacyupdate.net/v6/" Then
                    lblWSUSRegistry.Text &= "True"
                Else
                    lblWSUSRegistry.Text &= "False"
                End If
                regKey.Close()
            End If
            Dim wuwebdllfile As String = IO.Path.Combine(Environment.SystemDirectory, "wuweb.dll")
            ' Without the file, neither the version nor readiness is evaluated, so the status
            ' label keeps its initial text.
            If File.Exists(wuwebdllfile) = False Then
                lblWUWebDLLDesc.Text &= "wuweb.dll not found!!"
                lblWUWebDLLVer.Text &= "wuweb.dll not found!!"
            Else
                Dim wuwebdllVersion As System.Diagnostics.FileVersionInfo = _
System.Diagnostics.FileVersionInfo.GetVersionInfo(wuwebdllfile)
                Dim Description As String = wuwebdllVersion.FileDescription
                Dim Version As String = wuwebdllVersion.ProductVersion
                lblWUWebDLLDesc.Text &= Description
                lblWUWebDLLVer.Text &= Version

                ' Ready needs both the exact product version string and the matching WUServer;
                ' WUStatusServer is not checked again here.
                If Version = "5.4.3790.2180" And wuServer = "http://legacyupdate.net/v6/" Then
                    SetStatus("Ready!!", Color.Green, Cursors.Default)
                    btnLaunchv5.Enabled = True
                    btnDownloadPatcher.Enabled = False
                Else
                    ' The hand cursor shows the label is clickable, and lblStatus_Click explains
                    ' the remedy only in this state.
                    SetStatus("Not Ready!!", Color.Red, Cursors.Hand)
                End If
            End If
        Else
            MsgBox("This tool can be only run on Windows 2000/XP/Server 2003")
            Me.Close()
        End If
    End Sub

    Private Sub btnLaunchv5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLaunchv5.Click
        Process.Start("http://v5.updaterestore.example")
    End Sub

    Private Sub lnklblWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblWebsite.LinkClicked
        Process.Start("http://updaterestore.example")
    End Sub

    Private Sub SetStatus(ByVal status As String, ByVal color As Color, ByVal cursor As Cursor)
        ' The "Status: " prefix is why the click handler tests the text with EndsWith.
        lblStatus.Text = "Status: " & status
        lblStatus.ForeColor = color
        lblStatus.Cursor = cursor
    End Sub

    Private Sub mnuSupportCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSupportCenter.Click
        Process.Start("http://updaterestore.example/en/supportindex.htm")
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        MsgBox("Tool created by Sam Placeholder" & vbCrLf & "Version: " & Application.ProductVersion, MsgBoxStyle.Information, "About")
    End Sub

    Private Sub lblStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStatus.Click
        ' The text is matched by its ending because SetStatus adds a prefix. "Status: Ready!!"
        ' does not end with "Not Ready!!", so clicks do nothing once the machine is ready.
        If lblStatus.Text.EndsWith("Not Ready!!") Then
            MsgBox("In order to get v5 working, please make sure you use the patcher tool which you can get by clicking on the Download Patcher button")
        End If
    End Sub

    Private Sub btnDownloadPatcher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadPatcher.Click
        Process.Start("http://updaterestore.example/en/downloads/wurv5patchertool.htm")
    End Sub
End Class
