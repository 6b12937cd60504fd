Partial Public Class FPSDKDataSet
End Class
