Imports System.Xml
Imports Sylania_Encripta_Lib

''' <summary>
''' Settings of this weighing station (BASCULA.XML beside CONFIGURACION.XML in the current path):
''' where its database is, the company CUIT, the scale number and what the ticket forms ask for.
''' Same pattern as oConfiguracionLocal: Init loads the file or creates it from the template,
''' setters change only the document in memory and Grabar writes it. The SQL Server password is
''' kept DES-encrypted.
''' </summary>
Public Class oConfiguracionLocalBascula

	''' <summary>
	''' Stays Nothing until Init runs, and every property reads through it, so any property used
	''' before Init throws a NullReferenceException.
	''' </summary>
	Shared XmlConfiguracion As XmlDocument
	Shared Sub Init()
		XmlConfiguracion = New XmlDocument
		' A file that exists but holds malformed XML makes Load throw, because no fallback to the
		' template is tried.
		If System.IO.File.Exists(oConfiguracionPATHs.PATH_ACTUAL & "\BASCULA.XML") Then
			XmlConfiguracion.Load(oConfiguracionPATHs.PATH_ACTUAL & "\BASCULA.XML")
		Else
			XmlConfiguracion.LoadXml(plantilla)
			' Saving at once means the template is on disk after the first run, even if no setter
			' is ever called.
			Grabar()
		End If
	End Sub

	Shared Property SERVIDOR_SQLSERVER As String
		Get
			' The "//" path returns the first element of that name anywhere in the document, so a
			' file without the element makes InnerText throw on a Nothing node.
			Return XmlConfiguracion.SelectSingleNode("//SERVIDOR_SQLSERVER").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//SERVIDOR_SQLSERVER").InnerText = value
		End Set
	End Property

	Shared Property INSTANCIA_SQLSERVER As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//INSTANCIA_SQLSERVER").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//INSTANCIA_SQLSERVER").InnerText = value
		End Set
	End Property

	Shared Property LOGIN_NAME_SQLSERVER As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//LOGIN_NAME_SQLSERVER").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//LOGIN_NAME_SQLSERVER").InnerText = value
		End Set
	End Property

	Shared Property PASSWORD_SQLSERVER As String
		Get
			Dim retorno As String
			Try
				' The same KeyDES is passed as both key and IV. If decryption throws for any
				' reason, the getter returns "" instead of propagating the error.
				retorno = DesencriptaDES(XmlConfiguracion.SelectSingleNode("//PASSWORD_SQLSERVER").InnerText, KeyDES, KeyDES)

			Catch ex As Exception
				retorno = ""
			End Try
			Return retorno
		End Get
		Set(value As String)
			' Only the encrypted text reaches the document, so Grabar never writes the plain
			' password.
			XmlConfiguracion.SelectSingleNode("//PASSWORD_SQLSERVER").InnerText = EncriptaDES(value, KeyDES, KeyDES)
		End Set
	End Property

	Shared Property NOMBRE_BASE_DATOS As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//NOMBRE_BASE_DATOS").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//NOMBRE_BASE_DATOS").InnerText = value
		End Set
	End Property

	Shared Property CUIT As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//CUIT").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//CUIT").InnerText = value
		End Set
	End Property

	''' <summary>
	''' Short.MinValue while this station has no scale number (empty text in the file).
	''' </summary>
	Shared Property NUMERO_BASCULA As Short
		Get
			Dim retorno As Short
			' TryParse fails on empty or non-numeric text and on values outside Short's range, so
			' "7" reads as 7, while "" or "40000" reads as Short.MinValue.
			If Not Short.TryParse(XmlConfiguracion.SelectSingleNode("//NUMERO_BASCULA").InnerText, retorno) Then
				retorno = Short.MinValue
			End If

			Return retorno
		End Get
		Set(value As Short)
			' Writing "" for the sentinel lets it survive a save and a reload: the getter turns
			' the empty text back into Short.MinValue.
			If value <> Short.MinValue Then
				XmlConfiguracion.SelectSingleNode("//NUMERO_BASCULA").InnerText = value.ToString
			Else
				XmlConfiguracion.SelectSingleNode("//NUMERO_BASCULA").InnerText = ""
			End If

		End Set
	End Property

	Shared Property PEDIR_FECHA_TIQUE As Boolean
		Get
			Dim retorno As Boolean = False
			' Boolean.TryParse accepts "True" and "False" in any case, which matches what the
			' setter writes with ToString. Any other text reads as False.
			If Not Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//PEDIR_FECHA_TIQUE").InnerText, retorno) Then
				retorno = False
			End If

			Return retorno
		End Get
		Set(value As Boolean)
			XmlConfiguracion.SelectSingleNode("//PEDIR_FECHA_TIQUE").InnerText = value.ToString
		End Set
	End Property

	Shared Property PEDIR_NUMERO_BASCULA As Boolean
		Get
			Dim retorno As Boolean = False
			If Not Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//PEDIR_NUMERO_BASCULA").InnerText, retorno) Then
				retorno = False
			End If

			Return retorno
		End Get
		Set(value As Boolean)
			XmlConfiguracion.SelectSingleNode("//PEDIR_NUMERO_BASCULA").InnerText = value.ToString
		End Set
	End Property

	''' <summary>
	''' The whole in-memory document overwrites the file, so changes made through setters are lost
	''' unless this runs.
	''' </summary>
	Shared Sub Grabar()
		XmlConfiguracion.Save(oConfiguracionPATHs.PATH_ACTUAL & "\BASCULA.XML")
	End Sub

	''' <summary>
	''' As a shared field initializer, this is set before any shared member runs, so Init can use it
	''' although it is declared later. VERSION is not read by any property here.
	''' </summary>
	Shared plantilla As String = "<CONFIGURACION>" & vbCrLf &
			"<VERSION>1</VERSION>" & vbCrLf & vbCrLf &
		"<SERVIDOR_SQLSERVER></SERVIDOR_SQLSERVER>" & vbCrLf & vbCrLf &
		"<INSTANCIA_SQLSERVER></INSTANCIA_SQLSERVER>" & vbCrLf & vbCrLf &
		"<LOGIN_NAME_SQLSERVER></LOGIN_NAME_SQLSERVER>" & vbCrLf & vbCrLf &
		"<PASSWORD_SQLSERVER></PASSWORD_SQLSERVER>" & vbCrLf & vbCrLf &
		"<NOMBRE_BASE_DATOS></NOMBRE_BASE_DATOS>" & vbCrLf & vbCrLf &
		"<CUIT></CUIT>" & vbCrLf & vbCrLf &
		"<NUMERO_BASCULA></NUMERO_BASCULA>" & vbCrLf & vbCrLf &
		"<PEDIR_FECHA_TIQUE>False</PEDIR_FECHA_TIQUE>" & vbCrLf & vbCrLf &
		"<PEDIR_NUMERO_BASCULA>False</PEDIR_NUMERO_BASCULA>" & vbCrLf &
		"</CONFIGURACION>"

End Class
