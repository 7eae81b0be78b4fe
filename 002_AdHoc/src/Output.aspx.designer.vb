Option Strict On
Option Explicit On


Partial Public Class Output
End Class
