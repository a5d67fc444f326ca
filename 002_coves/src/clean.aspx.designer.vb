Option Strict On
Option Explicit On


Partial Public Class clean
End Class
