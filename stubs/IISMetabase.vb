' Stand-in for IIS's metabase as ADSI serves it (IIS is not on this machine). The metabase is an
' XML file whose path the environment variable IIS_METABASE gives: each element is a metabase
' object, its element name the object's class, its Name attribute its name and its other
' attributes its properties. The file is read when an object is opened and written by SetInfo.

''' <summary>What CreateObject("IISNamespace") makes.</summary>
<System.Runtime.InteropServices.ProgId("IISNamespace")>
Public Class IISNamespace
    Public Function GetObject(ByVal className As String, ByVal path As String) As Object
        Return IIsObject.Open(path)
    End Function
End Class

''' <summary>Opens "IIS://host/W3SVC/..." paths, where ADSI's GetObject would.</summary>
Friend Module IISPaths
    Public Function GetObject(ByVal PathName As String) As Object
        Return IIsObject.Open(PathName.Substring(PathName.IndexOf("//") + 2))
    End Function
End Module

''' <summary>One object of the metabase; For Each walks its children.</summary>
Public Class IIsObject
    Implements IEnumerable

    Private ReadOnly node As System.Xml.XmlElement

    Private Sub New(ByVal node As System.Xml.XmlElement)
        Me.node = node
    End Sub

    ''' <summary>Opens "host/Name/Name/..." from the file; names match without regard to case.</summary>
    Friend Shared Function Open(ByVal path As String) As IIsObject
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(Environment.GetEnvironmentVariable("IIS_METABASE"))
        Dim result As New IIsObject(doc.DocumentElement)
        For Each name As String In path.Split("/"c).Skip(1)
            If name <> "" Then result = result.Find("*", name)
        Next
        Return result
    End Function

    Private Function Find(ByVal className As String, ByVal name As String) As IIsObject
        For Each child As System.Xml.XmlElement In node.ChildNodes.OfType(Of System.Xml.XmlElement)()
            If (className = "*" OrElse String.Equals(child.Name, className, StringComparison.OrdinalIgnoreCase)) AndAlso
               String.Equals(child.GetAttribute("Name"), name, StringComparison.OrdinalIgnoreCase) Then
                Return New IIsObject(child)
            End If
        Next
        Throw New System.IO.FileNotFoundException("No metabase object " & className & " " & name & " under " & ADsPath)
    End Function

    Public Function GetObject(ByVal className As String, ByVal name As Object) As Object
        Return Find(className, CStr(name))
    End Function

    Public Function Create(ByVal className As String, ByVal name As String) As Object
        Dim child = node.OwnerDocument.CreateElement(className)
        child.SetAttribute("Name", name)
        node.AppendChild(child)
        Return New IIsObject(child)
    End Function

    Public Sub Delete(ByVal className As String, ByVal name As String)
        node.RemoveChild(Find(className, name).node)
    End Sub

    Public Sub SetInfo()
        node.OwnerDocument.Save(Environment.GetEnvironmentVariable("IIS_METABASE"))
    End Sub

    ''' <summary>Marks the object as an application: AppRoot is its metabase path.</summary>
    Public Sub AppCreate(ByVal inProcess As Boolean)
        node.SetAttribute("AppRoot", "/LM" & ADsPath.Substring(ADsPath.IndexOf("/", 6)))
        node.SetAttribute("AppIsolated", If(inProcess, "0", "2"))
    End Sub

    Public ReadOnly Property [Class] As String
        Get
            Return node.Name
        End Get
    End Property

    Public ReadOnly Property ADsPath As String
        Get
            Dim path = ""
            Dim element = node
            While element IsNot node.OwnerDocument.DocumentElement
                path = "/" & element.GetAttribute("Name") & path
                element = CType(element.ParentNode, System.Xml.XmlElement)
            End While
            Return "IIS://" & element.GetAttribute("Name") & path
        End Get
    End Property

    Public Property Path As String
        Get
            Return node.GetAttribute("Path")
        End Get
        Set(ByVal value As String)
            node.SetAttribute("Path", value)
        End Set
    End Property

    Public WriteOnly Property AccessRead As Boolean
        Set(ByVal value As Boolean)
            node.SetAttribute("AccessRead", value.ToString())
        End Set
    End Property

    Public WriteOnly Property AccessScript As Boolean
        Set(ByVal value As Boolean)
            node.SetAttribute("AccessScript", value.ToString())
        End Set
    End Property

    Public WriteOnly Property AppFriendlyName As String
        Set(ByVal value As String)
            node.SetAttribute("AppFriendlyName", value)
        End Set
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return node.ChildNodes.OfType(Of System.Xml.XmlElement)().Select(Function(child) New IIsObject(child)).GetEnumerator()
    End Function
End Class
