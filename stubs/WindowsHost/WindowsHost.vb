' Stand-in for the Windows 2000/XP/Server 2003 host that WURv5Checker runs on. It reports a Windows
' version of 5.x, puts a wuweb.dll carrying the chosen version resource in the system folder (under
' Mono, the current directory), then starts the real WURv5Checker.exe through its own Main. The
' registry is Mono's own, pointed at a folder by MONO_REGISTRY_PATH (stubs/registry holds the policy).
Public Class WindowsHost

    ' WindowsHost.exe [Windows version, 5.1.2600] [wuweb.dll product version, 5.4.3790.2180, or none]
    Public Shared Sub Main(ByVal args As String())
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Directory.SetCurrentDirectory(Directory.CreateDirectory(Path.Combine(folder, "system")).FullName)
        File.Delete("wuweb.dll")
        Dim wuwebVersion As String = If(args.Length > 1, args(1), "5.4.3790.2180")
        If wuwebVersion <> "none" Then WriteWuweb("Windows Update Web Control", wuwebVersion)
        ' The checker runs as the entry assembly of a domain of its own, as it would on Windows.
        Dim checker As AppDomain = AppDomain.CreateDomain("WURv5Checker", Nothing, folder, Nothing, False)
        checker.SetData("WindowsVersion", If(args.Length > 0, args(0), "5.1.2600"))
        checker.DoCallBack(AddressOf SetWindowsVersionFromData)
        checker.ExecuteAssembly(Path.Combine(folder, "WURv5Checker.exe"))
    End Sub

    Private Shared Sub SetWindowsVersionFromData()
        SetWindowsVersion(New Version(CStr(AppDomain.CurrentDomain.GetData("WindowsVersion"))))
    End Sub

    ' Mono computes Environment.OSVersion once per domain into the field "os"; the platform stays Unix,
    ' which Mono's Windows Forms needs to pick its driver.
    Public Shared Sub SetWindowsVersion(ByVal version As Version)
        GetType(Environment).GetField("os", BindingFlags.NonPublic Or BindingFlags.Static) _
            .SetValue(Nothing, New OperatingSystem(PlatformID.Unix, version))
    End Sub

    ' Writes wuweb.dll into the current directory with this FileDescription and ProductVersion.
    Public Shared Sub WriteWuweb(ByVal description As String, ByVal productVersion As String)
        Dim builder As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(
            New AssemblyName("wuweb"), AssemblyBuilderAccess.Save, Directory.GetCurrentDirectory())
        builder.SetCustomAttribute(New CustomAttributeBuilder(
            GetType(AssemblyTitleAttribute).GetConstructor({GetType(String)}), {description}))
        builder.SetCustomAttribute(New CustomAttributeBuilder(
            GetType(AssemblyInformationalVersionAttribute).GetConstructor({GetType(String)}), {productVersion}))
        builder.DefineDynamicModule("wuweb", "wuweb.dll")
        builder.DefineVersionInfoResource()
        builder.Save("wuweb.dll")
    End Sub
End Class
