Option Strict Off
Option Explicit On
Partial Friend Class frmResources

End Class
