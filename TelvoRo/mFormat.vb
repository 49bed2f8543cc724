' Formats decimal amounts with a period as the decimal mark, whatever currency decimal separator
' the current culture uses.
Imports System.Globalization

Public Module mFormat

   Public Function FormatSeparadorDecimalPunto(ByVal Monto As Decimal) As String
      Dim DecimalSeparator As String
      DecimalSeparator = NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator()
      ' The "0.00" format has no group separators, so Replace only hits the decimal mark: under a
      ' comma culture 1234.5 becomes "1234,50" and then "1234.50".
      FormatSeparadorDecimalPunto = Replace(Format(Monto, "0.00"), DecimalSeparator, ".")
   End Function

   Public Function FormatSepararConPunto(ByVal Monto As Decimal, ByVal sFormat As String) As String
      Dim DecimalSeparator As String
      DecimalSeparator = NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator()
      FormatSepararConPunto = Format(Monto, sFormat)
      Dim nPos As Integer = InStr(FormatSepararConPunto, DecimalSeparator)
      If nPos > 0 Then
         Mid(FormatSepararConPunto, nPos, 1) = "."
      End If
   End Function

End Module
