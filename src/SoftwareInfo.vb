'The program's own assembly information, as LORVARA.vbproj sets it.
Public Class SoftwareInfo
    Private Shared ReadOnly Info As New ApplicationServices.AssemblyInfo(GetType(SoftwareInfo).Assembly)
    Public Shared ReadOnly CompanyName As String = Info.CompanyName
    Public Shared ReadOnly ProductName As String = Info.ProductName
    Public Shared ReadOnly ProductVersion As String = Info.Version.ToString()
End Class
