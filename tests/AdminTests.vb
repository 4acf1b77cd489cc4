Public Class AdminTests
End Class
