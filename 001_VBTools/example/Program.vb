''' <summary>Example: Example.exe list | create NAME PATH | delete NAME</summary>
Module Program
    Function Main(ByVal args As String()) As Integer
        ' With no arguments the empty string falls through to Case Else, so the program prints
        ' usage and exits with 1, while every recognized command returns 0.
        Select Case If(args.Length > 0, args(0), "")
            Case "list"
                For Each root In VBTools.IISTool.GetWebSiteRoots()
                    Console.WriteLine(root)
                Next
            Case "create"
                ' args(1) is the application name and args(2) its path, in the order
                ' CreateWebApplication takes them.
                VBTools.IISTool.CreateWebApplication(args(1), args(2))
                Console.WriteLine("Created " & args(1) & " at " & args(2))
            Case "delete"
                VBTools.IISTool.DeleteWebApplication(args(1))
                Console.WriteLine("Deleted " & args(1))
            Case Else
                Console.WriteLine("usage: Example.exe list | create NAME PATH | delete NAME")
                Return 1
        End Select
        Return 0
    End Function
End Module
