''' <summary>
''' Manages IIS web sites and applications on the local machine through late-bound ADSI objects.
''' GetWebSiteRoots walks the W3SVC service and returns the physical path of each site's ROOT
''' virtual directory. The create and delete methods both open the Root virtual directory of the
''' site numbered 1, change one of its child virtual directories, and commit the change with
''' SetInfo.
''' </summary>
Public Class IISTool
    Public Shared Function GetWebSiteRoots() As String()
        Dim objRoot
        Dim objService
        Dim objSites
        Dim objSite
        Dim objWebSite
        Dim resultList As ArrayList = New ArrayList
        Dim strServer

        strServer = "Localhost"

        objRoot = GetObject("IIS://localhost")
        objService = GetObject("IIS://" & strServer & "/W3SVC")

        ' Only children whose Class is IIsWebServer are kept, so other W3SVC entries are skipped;
        ' with no sites the result is an empty array.
        For Each objSite In objService
            If objSite.Class = "IIsWebServer" Then
                objWebSite = objSite.ADSPAth & "/ROOT"
                objSites = GetObject(objWebSite)
                resultList.Add(objSites.Path)
            End If
        Next
        Return resultList.ToArray(GetType(System.String))
    End Function

    Public Shared Function DeleteWebApplication(ByVal appName As String)
        Dim objParent

        Dim objNamespace = CreateObject("IISNamespace")

        'Open the parent
        objParent = objNamespace.GetObject("IIsWebService", "localhost/w3svc").GetObject("IIsWebServer", 1).GetObject("IIsWebVirtualDir", "Root")

        'Delete
        objParent.Delete("IIsWebVirtualDir", appName)

        'Complete the delete process.
        objParent.SetInfo()

    End Function

    Public Shared Function CreateWebApplication(ByVal appName As String, ByVal appPath As String)

        Dim objParent
        Dim objApp

        Dim objNamespace = CreateObject("IISNamespace")

        'Open the parent
        objParent = objNamespace.GetObject("IIsWebService", "localhost/w3svc").GetObject("IIsWebServer", 1).GetObject("IIsWebVirtualDir", "Root")

        'Create the application
        objApp = objParent.Create("IIsWebVirtualDir", appName)

        'Set some relevant property.
        objApp.AccessRead = True
        objApp.AccessScript = True
        objApp.AppFriendlyName = appName & " Web Application"
        objApp.Path = appPath

        'Make this an application.
        objApp.AppCreate(True)

        'Complete the create process.
        objApp.SetInfo()

    End Function

End Class
