' Stand-in for the WMI moniker "winmgmts:\\<computer>". Under Mono, Microsoft.VisualBasic's
' GetObject can bind no moniker, so this module's GetObject, in the global namespace, binds the
' moniker to the computer's file in the folder that WBEM_HOSTS names, ahead of the imported one.
Imports System.IO

Public Module WmiMoniker

    Public Function GetObject(ByVal PathName As String) As Object
        Const Moniker As String = "winmgmts:\\"
        If PathName Is Nothing OrElse Not PathName.StartsWith(Moniker, StringComparison.OrdinalIgnoreCase) Then
            Throw New ArgumentException("Only the WMI moniker can be bound here: " & PathName, NameOf(PathName))
        End If
        Dim FileName As String = Path.Combine(Environment.GetEnvironmentVariable("WBEM_HOSTS"), PathName.Substring(Moniker.Length) & ".txt")
        If Not File.Exists(FileName) Then Throw New Runtime.InteropServices.COMException("The RPC server is unavailable: " & PathName)
        Return New WbemScripting.SWbemServices(FileName)
    End Function

End Module
