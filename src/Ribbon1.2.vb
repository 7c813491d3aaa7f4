Partial Public Class Ribbon1

End Class
