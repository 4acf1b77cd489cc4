Option Strict On
Option Explicit On


Namespace ASP
Partial Public Class subscribe_aspx

    ' Its controls are the fields of the base class contact, which the page's builders set.

End Class
End Namespace
