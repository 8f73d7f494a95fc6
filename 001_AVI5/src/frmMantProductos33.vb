' Imports aviMantProductos33 for the form class frmMantProductos33, whose class body declares no
' members or handlers.
Imports aviMantProductos33
Public Class frmMantProductos33

  
End Class
