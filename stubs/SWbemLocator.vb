' Stand-in for the WMI scripting service (ProgId WbemScripting.SWbemLocator) and the disk behind it,
' which this machine lacks. HDDInfo reaches it through CreateObject as it would reach WMI. The one
' disk it lists has the serial number in the environment variable DISK_SERIAL; without it, none.
' Compiled into the example and the tests, never into Protect.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices

<ProgId("WbemScripting.SWbemLocator")> _
Public Class SWbemLocator

    Public Property SerialNumber As String

    Public Function ConnectServer(ByVal strServer As String, ByVal strNamespace As String) As SWbemLocator
        Return Me
    End Function

    Public Function ExecQuery(ByVal strQuery As String) As List(Of SWbemLocator)
        Dim serial As String = Environment.GetEnvironmentVariable("DISK_SERIAL")
        Dim media As New List(Of SWbemLocator)
        If serial IsNot Nothing Then media.Add(New SWbemLocator With {.SerialNumber = serial})
        Return media
    End Function

End Class
