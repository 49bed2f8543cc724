Imports System.Globalization
Imports System.Threading
Imports TelvoRo
Imports Xunit

Public Class FormatTests

   <Fact>
   Public Sub FormatSeparadorDecimalPunto_escribe_punto_con_cultura_de_coma()
      ' The culture belongs to the thread; restoring it in Finally keeps es-AR's comma decimals
      ' from reaching later tests that run on this thread.
      Dim anterior = Thread.CurrentThread.CurrentCulture
      Try
         Thread.CurrentThread.CurrentCulture = New CultureInfo("es-AR")
         Assert.Equal("1234.50", mFormat.FormatSeparadorDecimalPunto(1234.5D))
      Finally
         Thread.CurrentThread.CurrentCulture = anterior
      End Try
   End Sub

End Class
