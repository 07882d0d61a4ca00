''' <summary>
''' Declares the public class UC_AppSettings1 without adding any fields, methods or handlers.
''' </summary>
Public Class UC_AppSettings1

End Class
