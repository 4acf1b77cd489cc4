Public Class GalleryTests
End Class
Public Class DesignTimeTests
End Class
