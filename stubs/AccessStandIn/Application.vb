' Stand-in for Microsoft Access, a host program that is not on these machines. The loader's
' Investigate dialog asks whether Access can be created with CreateObject("Access.Application")
' and then quits it; under Mono, CreateObject finds this class by its ProgId in a referenced
' assembly. It does nothing else.
<ProgId("Access.Application")>
Public Class Application

    ''' <summary>Closes the (stand-in) Access instance.</summary>
    Public Sub Quit()
    End Sub

End Class
