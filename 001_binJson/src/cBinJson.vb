Public Class cBinJson

End Class
