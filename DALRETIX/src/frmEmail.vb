''' <summary>
''' Public class whose body declares no fields, methods or other members.
''' </summary>
Public Class frmEmail

End Class
