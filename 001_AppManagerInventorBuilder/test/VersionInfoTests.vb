''' <summary>
''' Checks that the built assembly's version equals the parsed VersionInfo.AssemblyVersion string,
''' and that its major part matches VersionInfo.ProductVersionNumberMajor.
''' </summary>
Public Class VersionInfoTests

    <Fact>
    Public Sub AssemblyCarriesVersionInfo()
        Dim version As Version = GetType(VersionInfo).Assembly.GetName().Version
        Assert.Equal(Version.Parse(VersionInfo.AssemblyVersion), version)
        Assert.Equal(VersionInfo.ProductVersionNumberMajor, version.Major.ToString())
    End Sub

End Class
