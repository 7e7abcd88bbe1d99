Partial Public Class UL_LON_Insurance

End Class
