Partial Public Class FileSelector
End Class
