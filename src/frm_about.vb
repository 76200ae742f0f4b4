''' <summary>
''' A class whose body declares no members, fields or handlers.
''' </summary>
Public Class frm_about

End Class
