Public Class HDDInfo

    ''' <summary>
    ''' The serial number of the first physical disk, read through WMI late bound, or String.Empty
    ''' when WMI lists none.
    ''' </summary>
    Public Function GetSerialNumber() As String
        Dim locator As Object = CreateObject("WbemScripting.SWbemLocator")
        Dim service As Object = locator.ConnectServer(".", "root\cimv2")

        For Each media As Object In service.ExecQuery("SELECT SerialNumber FROM Win32_PhysicalMedia")
            Return Trim(media.SerialNumber)
        Next

        Return String.Empty
    End Function

End Class
