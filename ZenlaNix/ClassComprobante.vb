' Plain holder for a comprobante's tipo and punto_venta values.
Imports TelvoRo
Public Class ClassComprobante
  Public tipo As Short
  Public punto_venta As Integer
End Class
