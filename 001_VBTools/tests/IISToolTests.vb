Imports Xunit

''' <summary>Each job of IISTool against a metabase file written to a temporary folder.</summary>
Public Class IISToolTests
    ''' <summary>
    ''' xUnit builds a new instance for each test and each instance gets a random file name, so
    ''' every test starts from the fresh metabase the constructor writes.
    ''' </summary>
    Private ReadOnly file As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName())

    Public Sub New()
        System.IO.File.WriteAllText(file,
            "<IIsComputer Name='localhost'><IIsWebService Name='W3SVC'><IIsFilters Name='Filters' />" &
            "<IIsWebServer Name='1'><IIsWebVirtualDir Name='ROOT' Path='/srv/one'><IIsWebVirtualDir Name='Old' Path='/srv/old' /></IIsWebVirtualDir></IIsWebServer>" &
            "<IIsWebServer Name='2'><IIsWebVirtualDir Name='Root' Path='/srv/two' /></IIsWebServer></IIsWebService></IIsComputer>")
        ' The metabase objects load and save the file named by IIS_METABASE, so every IISTool call
        ' in the test works on this file.
        Environment.SetEnvironmentVariable("IIS_METABASE", file)
    End Sub

    Private Function SiteOneRoot() As System.Xml.Linq.XElement
        ' The file is reloaded on each call so assertions see what the tool saved, and the result
        ' is site 1's ROOT directory at /srv/one.
        Return System.Xml.Linq.XDocument.Load(file).Descendants("IIsWebServer").First().Element("IIsWebVirtualDir")
    End Function

    <Fact>
    Public Sub GetWebSiteRootsListsTheRootOfEverySiteOnly()
        ' Only each site's top virtual directory is listed, so the nested Old directory at
        ' /srv/old is left out, and the order follows the file.
        Assert.Equal(New String() {"/srv/one", "/srv/two"}, VBTools.IISTool.GetWebSiteRoots())
    End Sub

    <Fact>
    Public Sub CreateWebApplicationStoresItUnderSiteOneRoot()
        VBTools.IISTool.CreateWebApplication("Shop", "/srv/shop")
        Dim app = SiteOneRoot().Elements().Single(Function(e) e.@Name = "Shop")
        Assert.Equal("/srv/shop", app.@Path)
        Assert.Equal("True", app.@AccessRead)
        Assert.Equal("True", app.@AccessScript)
        Assert.Equal("Shop Web Application", app.@AppFriendlyName)
        Assert.Equal("/LM/W3SVC/1/ROOT/Shop", app.@AppRoot)
    End Sub

    <Fact>
    Public Sub DeleteWebApplicationRemovesItFromTheFile()
        ' Lower-case old still removes Old because metabase names match without regard to case.
        VBTools.IISTool.DeleteWebApplication("old")
        Assert.Empty(SiteOneRoot().Elements())
    End Sub
End Class
