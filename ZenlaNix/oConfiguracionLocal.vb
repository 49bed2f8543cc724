Imports System.Xml
Imports System.Security.Cryptography
Imports System.IO
Imports Sylania_Encripta_Lib

Public Class oConfiguracionLocal

	''' <summary>
	''' Shared by every property and by Grabar, and Nothing until Init runs, so Init must be called
	''' before any property is read or written.
	''' </summary>
	Shared XmlConfiguracion As XmlDocument
	''' <summary>
	''' Loads or creates the configuration file, then upgrades it step by step: each block runs only
	''' when the stored VERSION is below its number, adds the elements that version introduced, sets
	''' their starting values through the properties, raises VERSION and saves at once. Because each
	''' step saves, a failure partway leaves the file at the last completed version, and the next
	''' Init resumes from there.
	''' </summary>
	Shared Sub Init()
		XmlConfiguracion = New XmlDocument
		' The same path Grabar writes to, so a file saved by one run is the one loaded by the
		' next.
		If System.IO.File.Exists(oConfiguracionPATHs.PATH_ACTUAL & "\CONFIGURACION.XML") Then
			XmlConfiguracion.Load(oConfiguracionPATHs.PATH_ACTUAL & "\CONFIGURACION.XML")
			' Removing the declaration leaves the root CONFIGURACION element at ChildNodes(0),
			' which every migration below appends new elements to.
			If TypeOf XmlConfiguracion.FirstChild Is XmlDeclaration Then XmlConfiguracion.RemoveChild(XmlConfiguracion.FirstChild)
		Else
			' A new file starts from plantilla, whose VERSION is 30, so none of the upgrade blocks
			' below apply to it.
			XmlConfiguracion.LoadXml(plantilla)
			Grabar()
		End If

		' A stored VERSION of 0 replaces the whole document with plantilla, dropping every value
		' the file held. Integer.Parse in the VERSION getter throws if the element's text is not a
		' whole number.
		If VERSION = 0 Then
			XmlConfiguracion.LoadXml(plantilla)
			Grabar()
		End If

		If VERSION < 2 Then
			' Unlike later steps, this one writes the value directly as a text node instead of
			' through the TOOLTIP property.
			Dim nodo = XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("TOOLTIP"))
			nodo.AppendChild(XmlConfiguracion.CreateTextNode("1"))
			VERSION = 2
			Grabar()
		End If

		' Versions 3 and 4 only raise the number; they add no elements.
		If VERSION < 3 Then
			VERSION = 3
			Grabar()
		End If

		If VERSION < 4 Then
			VERSION = 4
			Grabar()
		End If

		If VERSION < 5 Then
			' The elements must exist before the properties below are set, because every setter
			' looks up its element and would fail on a missing one.
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("LOGIN_NAME_SQLSERVER"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("PASSWORD_SQLSERVER"))
			VERSION = 5
			LOGIN_NAME_SQLSERVER = "sa"
			' Goes through the property setter, so the file stores the encrypted form, not this
			' text.
			PASSWORD_SQLSERVER = "<SQL_PASSWORD>"
			Grabar()
		End If

		If VERSION < 6 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("LOAD_MAXIMIZED"))
			LOAD_MAXIMIZED = False
			VERSION = 6
			Grabar()
		End If

		If VERSION < 7 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("INTERFAZ_MDI"))
			INTERFAZ_MDI = True
			VERSION = 7
			Grabar()
		End If

		If VERSION < 8 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("FORMS_MAXIMIZED"))
			FORMS_MAXIMIZED = False
			VERSION = 8
			Grabar()
		End If

		If VERSION < 9 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("NOMBRE_BASE_DATOS"))
			NOMBRE_BASE_DATOS = "GT"
			VERSION = 9
			Grabar()
		End If

		If VERSION < 10 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("HARDKEY_AUTODESCONEXION"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("HARDKEY_REINTENTOSRED"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("HARDKEY_WATCHDOGS"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("HARDKEY_TIMEOUT"))
			VERSION = 10
			Grabar()
		End If

		If VERSION < 11 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("COMPROBANTES_1001"))
			COMPROBANTES_1001 = False
			VERSION = 11
			Grabar()
		End If

		' The step jumps straight from 11 to 20, so files at any version from 11 to 19 run this
		' block.
		If VERSION < 20 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("SERVIDOR_SQLSERVER_CENTRAL"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("INSTANCIA_SQLSERVER_CENTRAL"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("LOGIN_NAME_SQLSERVER_CENTRAL"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("PASSWORD_SQLSERVER_CENTRAL"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("NOMBRE_BASE_DATOS_CENTRAL"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("PATH_LOGO_PV"))
			VERSION = 20

			Grabar()
		End If

		If VERSION < 21 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("COMPROBANTES_1001"))
			COMPROBANTES_1001 = False
			VERSION = 21
			Grabar()
		End If

		If VERSION < 22 Then
			' Only fills the central connection when its server is still empty, by copying the
			' local values. For example, a file with SERVIDOR_SQLSERVER "SRV1" and an empty
			' central server ends with "SRV1" in both. The password copy decrypts through one
			' getter and re-encrypts through the other setter.
			If SERVIDOR_SQLSERVER_CENTRAL = "" Then
				SERVIDOR_SQLSERVER_CENTRAL = SERVIDOR_SQLSERVER
				INSTANCIA_SQLSERVER_CENTRAL = INSTANCIA_SQLSERVER
				LOGIN_NAME_SQLSERVER_CENTRAL = LOGIN_NAME_SQLSERVER
				PASSWORD_SQLSERVER_CENTRAL = PASSWORD_SQLSERVER
				NOMBRE_BASE_DATOS_CENTRAL = NOMBRE_BASE_DATOS
			End If
			VERSION = 22
			Grabar()
		End If


		If VERSION < 23 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("INICIAR_TIQUEADORA_MAXIMIZADO"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("INICIAR_MENU_TIQUEADORA"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("VENTANA_INICIO"))
			INICIAR_TIQUEADORA_MAXIMIZADO = False
			INICIAR_MENU_TIQUEADORA = False
			VENTANA_INICIO = ""
			VERSION = 23
			Grabar()
		End If


		If VERSION < 24 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("TIPO_CONTROL_RTC"))
			' The getter of TIPO_CONTROL_RTC returns "SERVIDOR_LAN" for this stored text, since it
			' is not exactly "SERVIDOR".
			TIPO_CONTROL_RTC = "SERVIDOR_SQLSERVER_CENTRAL"

			VERSION = 24
			Grabar()
		End If

		If VERSION < 25 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("NOVEDADES_VERSION"))
			NOVEDADES_VERSION = "0000"
			VERSION = 25
			Grabar()
		End If

		If VERSION < 26 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("INFORMAR_ACTUALIZACION_DISPONIBLE"))
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("VERSION_ACTUALIZACION_INFORMADA"))
			INFORMAR_ACTUALIZACION_DISPONIBLE = True
			VERSION_ACTUALIZACION_INFORMADA = ""
			VERSION = 26
			Grabar()
		End If

		If VERSION < 27 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("COMMAND_TIMEOUT"))
			COMMAND_TIMEOUT = 180
			VERSION = 27
			Grabar()
		End If

		If VERSION < 28 Then
			' Finds the root by XPath instead of ChildNodes(0) and adds an empty text node, so
			' USUARIO reads as "" straight away.
			XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("USUARIO")).AppendChild(XmlConfiguracion.CreateTextNode(""))
			VERSION = 28
			Grabar()
		End If

		If VERSION < 29 Then
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("PANTALLA_INICIAL"))
			PANTALLA_INICIAL = True
			VERSION = 29
			Grabar()
		End If

		If VERSION < 30 Then
			' Left without a value; the REGISTRO_CUIT getter turns the empty text into 0.
			XmlConfiguracion.ChildNodes(0).AppendChild(XmlConfiguracion.CreateElement("REGISTRO_CUIT"))
			VERSION = 30
			Grabar()
		End If

	End Sub
	''' <summary>
	''' Stored as text in the VERSION element. Setting it changes only the in-memory document until
	''' Grabar is called.
	''' </summary>
	Shared Property VERSION As Integer
		Get
			Return Integer.Parse(XmlConfiguracion.SelectSingleNode("//VERSION").InnerText)
		End Get
		Set(value As Integer)
			XmlConfiguracion.SelectSingleNode("//VERSION").InnerText = value.ToString
		End Set
	End Property

	''' <summary>
	''' Like every property here, it reads and writes the first element with this name anywhere in
	''' the document. A missing element makes SelectSingleNode return Nothing, and InnerText then
	''' throws.
	''' </summary>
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
			' Decrypts with DesencriptaDES, passing KeyDES for both key arguments; the setter
			' encrypts the same way, so the two must stay paired. There is no empty check and no
			' Try, so whatever DesencriptaDES does with the stored text reaches the caller.
			Return DesencriptaDES(XmlConfiguracion.SelectSingleNode("//PASSWORD_SQLSERVER").InnerText, KeyDES, KeyDES)
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//PASSWORD_SQLSERVER").InnerText = EncriptaDES(value, KeyDES, KeyDES)
		End Set
	End Property

	Shared Property SERVIDOR_SQLSERVER As String
		Get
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

	Shared Property NOMBRE_BASE_DATOS As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//NOMBRE_BASE_DATOS").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//NOMBRE_BASE_DATOS").InnerText = value
		End Set
	End Property

	Shared Property PROXY_URI As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//PROXY_URI").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//PROXY_URI").InnerText = value
		End Set
	End Property

	Shared Property PROXY_USER As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//PROXY_USER").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//PROXY_USER").InnerText = value
		End Set
	End Property

	Shared Property PROXY_PASSWORD As String
		Get
			Dim psw As String = ""
			Dim pswenc As String = XmlConfiguracion.SelectSingleNode("//PROXY_PASSWORD").InnerText
			' An empty element returns "" without calling DesencriptaDES.
			If pswenc <> "" Then
				psw = DesencriptaDES(XmlConfiguracion.SelectSingleNode("//PROXY_PASSWORD").InnerText, KeyDES, KeyDES)
			Else
				psw = ""
			End If
			Return psw
		End Get
		Set(value As String)
			' Always encrypts, even an empty value, so after any assignment the element is no
			' longer empty and the getter will decrypt it.
			XmlConfiguracion.SelectSingleNode("//PROXY_PASSWORD").InnerText = EncriptaDES(value, KeyDES, KeyDES)

		End Set
	End Property

	Shared Property HARDKEY_IP As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//HARDKEY_IP").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//HARDKEY_IP").InnerText = value
		End Set
	End Property

	Shared Property HARDKEY_CONEXION As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//HARDKEY_CONEXION").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//HARDKEY_CONEXION").InnerText = value
		End Set
	End Property



	Shared Property TOOLTIP As Int16
		Get
			Dim retorno As Int16
			' Int16.MinValue is the marker for "no value": empty or non-numeric text reads as
			' MinValue. For example, "" reads as -32768.
			If Not Int16.TryParse(XmlConfiguracion.SelectSingleNode("//TOOLTIP").InnerText, retorno) Then
				retorno = Int16.MinValue
			End If

			Return retorno
		End Get
		Set(value As Int16)
			' The reverse mapping: assigning Int16.MinValue writes empty text, so the marker
			' survives a round trip.
			If value <> Int16.MinValue Then
				XmlConfiguracion.SelectSingleNode("//TOOLTIP").InnerText = value.ToString
			Else
				XmlConfiguracion.SelectSingleNode("//TOOLTIP").InnerText = ""
			End If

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

	Shared Property REGISTRO_CUIT As Int32
		Get
			Dim registro As Int32
			Try
				' TryParse already yields 0 on bad text; the Try also catches the exception a
				' missing element raises, and the getter then returns the default 0.
				If Not Integer.TryParse(XmlConfiguracion.SelectSingleNode("//REGISTRO_CUIT").InnerText, registro) Then
					registro = 0
				End If
			Catch ex As Exception

			End Try
			Return registro
		End Get
		Set(value As Int32)
			XmlConfiguracion.SelectSingleNode("//REGISTRO_CUIT").InnerText = value.ToString
		End Set
	End Property

	Shared Property LOAD_MAXIMIZED As Boolean
		Get
			Dim retorno As Boolean = False
			' Boolean.TryParse accepts "True" or "False" in any letter case; the setter writes
			' value.ToString, which gives "True" or "False". Empty text reads as False.
			If Not Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//LOAD_MAXIMIZED").InnerText, retorno) Then
				retorno = False
			End If

			Return retorno
		End Get
		Set(value As Boolean)
			XmlConfiguracion.SelectSingleNode("//LOAD_MAXIMIZED").InnerText = value.ToString
		End Set
	End Property

	Shared Property FORMS_MAXIMIZED As Boolean
		Get
			Dim retorno As Boolean = False
			If Not Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//FORMS_MAXIMIZED").InnerText, retorno) Then
				retorno = False
			End If

			Return retorno
		End Get
		Set(value As Boolean)
			XmlConfiguracion.SelectSingleNode("//FORMS_MAXIMIZED").InnerText = value.ToString
		End Set
	End Property

	Shared Property INTERFAZ_MDI As Boolean
		Get
			Dim retorno As Boolean = False
			If Not Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//INTERFAZ_MDI").InnerText, retorno) Then
				retorno = False
			End If

			Return retorno
		End Get
		Set(value As Boolean)
			XmlConfiguracion.SelectSingleNode("//INTERFAZ_MDI").InnerText = value.ToString
		End Set
	End Property

	Shared Property SERVIDOR_SQLSERVER_CENTRAL As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//SERVIDOR_SQLSERVER_CENTRAL").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//SERVIDOR_SQLSERVER_CENTRAL").InnerText = value
		End Set
	End Property

	Shared Property INSTANCIA_SQLSERVER_CENTRAL As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//INSTANCIA_SQLSERVER_CENTRAL").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//INSTANCIA_SQLSERVER_CENTRAL").InnerText = value
		End Set
	End Property

	Shared Property NOMBRE_BASE_DATOS_CENTRAL As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//NOMBRE_BASE_DATOS_CENTRAL").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//NOMBRE_BASE_DATOS_CENTRAL").InnerText = value
		End Set
	End Property

	Shared Property LOGIN_NAME_SQLSERVER_CENTRAL As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//LOGIN_NAME_SQLSERVER_CENTRAL").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//LOGIN_NAME_SQLSERVER_CENTRAL").InnerText = value
		End Set
	End Property

	Shared Property PASSWORD_SQLSERVER_CENTRAL As String
		Get
			Dim retorno As String
			Try
				' Any exception from the lookup or from DesencriptaDES yields "" instead of
				' propagating.
				retorno = DesencriptaDES(XmlConfiguracion.SelectSingleNode("//PASSWORD_SQLSERVER_CENTRAL").InnerText, KeyDES, KeyDES)

			Catch ex As Exception
				retorno = ""
			End Try
			Return retorno
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//PASSWORD_SQLSERVER_CENTRAL").InnerText = EncriptaDES(value, KeyDES, KeyDES)

		End Set
	End Property

	Shared Property PATH_LOGO_PV As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//PATH_LOGO_PV").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//PATH_LOGO_PV").InnerText = value
		End Set
	End Property

	Shared Property COMPROBANTES_1001 As Boolean
		Get
			Dim comprobante = XmlConfiguracion.SelectSingleNode("//COMPROBANTES_1001").InnerText
			' True only for this exact stored text. Any other text, including the empty element
			' that plantilla creates, reads as False.
			If comprobante = "1541425" Then
				Return True
			Else
				Return False
			End If
		End Get
		Set(value As Boolean)
			If value Then
				' The setter writes one of two fixed texts, and only the first of them reads back
				' as True.
				XmlConfiguracion.SelectSingleNode("//COMPROBANTES_1001").InnerText = "1541425"
			Else
				XmlConfiguracion.SelectSingleNode("//COMPROBANTES_1001").InnerText = "@@@@@@@"
			End If

		End Set
	End Property

	Shared Property VENTANA_INICIO As String
		Get
			' Only "1" and "2" pass through; any other stored text, including empty, reads as "".
			If XmlConfiguracion.SelectSingleNode("//VENTANA_INICIO").InnerText <> "1" And XmlConfiguracion.SelectSingleNode("//VENTANA_INICIO").InnerText <> "2" Then
				Return ""
			Else
				Return XmlConfiguracion.SelectSingleNode("//VENTANA_INICIO").InnerText
			End If
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//VENTANA_INICIO").InnerText = value
		End Set
	End Property


	Shared Property PANTALLA_INICIAL As Boolean
		Get
			Dim retorno As Boolean = False
			' Unparsable text, including the empty element from plantilla, reads as True, so a new
			' file reads True while the version 29 step stores True explicitly.
			If Not Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//PANTALLA_INICIAL").InnerText, retorno) Then retorno = True
			Return retorno
		End Get
		Set(value As Boolean)
			XmlConfiguracion.SelectSingleNode("//PANTALLA_INICIAL").InnerText = value.ToString
		End Set
	End Property

	Shared Property INICIAR_TIQUEADORA_MAXIMIZADO As Boolean
		Get
			Dim per As Boolean = False
			Try
				' Empty or unparsable text reads as True, and a missing element is caught and also
				' reads True. Files upgraded through version 23 store "False" and read False,
				' while plantilla leaves the element empty, so a new file reads True.
				If Not Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//INICIAR_TIQUEADORA_MAXIMIZADO").InnerText, per) Then per = True
			Catch ex As Exception
				per = True
			End Try

			Return per
		End Get
		Set(value As Boolean)
			XmlConfiguracion.SelectSingleNode("//INICIAR_TIQUEADORA_MAXIMIZADO").InnerText = value.ToString
		End Set
	End Property

	Shared Property INICIAR_MENU_TIQUEADORA As Boolean
		Get
			Dim per As Boolean = False
			Try
				If Not Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//INICIAR_MENU_TIQUEADORA").InnerText, per) Then per = True
			Catch ex As Exception
				per = True
			End Try

			Return per
		End Get
		Set(value As Boolean)
			XmlConfiguracion.SelectSingleNode("//INICIAR_MENU_TIQUEADORA").InnerText = value.ToString
		End Set
	End Property


	Shared Property TIPO_CONTROL_RTC As String
		Get
			Dim tipo As String
			Dim tipoenconfig = XmlConfiguracion.SelectSingleNode("//TIPO_CONTROL_RTC").InnerText
			' The getter never returns the stored text: exactly "SERVIDOR" maps to "", and
			' anything else, including empty, maps to "SERVIDOR_LAN".
			If tipoenconfig <> "SERVIDOR" Then
				tipo = "SERVIDOR_LAN"
			Else
				tipo = ""
			End If
			Return tipo
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//TIPO_CONTROL_RTC").InnerText = value.ToString
		End Set
	End Property


	Shared Property NOVEDADES_VERSION As String
		Get
			Dim novedades As String

			novedades = XmlConfiguracion.SelectSingleNode("//NOVEDADES_VERSION").InnerText

			Return novedades
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//NOVEDADES_VERSION").InnerText = value
		End Set
	End Property

	''' <summary>
	''' Writes the whole in-memory document; none of the property setters save on their own.
	''' </summary>
	Shared Sub Grabar()
		XmlConfiguracion.Save(oConfiguracionPATHs.PATH_ACTUAL & "\CONFIGURACION.XML")
	End Sub

	Shared Property INFORMAR_ACTUALIZACION_DISPONIBLE As Boolean
		Get
			Dim info As Boolean = False
			' Empty text, as left by plantilla, reads as False, although the version 26 step
			' stores True.
			If Not Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//INFORMAR_ACTUALIZACION_DISPONIBLE").InnerText, info) Then
				info = False
			End If

			Return info
		End Get
		Set(value As Boolean)
			XmlConfiguracion.SelectSingleNode("//INFORMAR_ACTUALIZACION_DISPONIBLE").InnerText = value.ToString
		End Set
	End Property

	Shared Property VERSION_ACTUALIZACION_INFORMADA As String
		Get
			Return XmlConfiguracion.SelectSingleNode("//VERSION_ACTUALIZACION_INFORMADA").InnerText
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//VERSION_ACTUALIZACION_INFORMADA").InnerText = value
		End Set
	End Property

	Shared Property COMMAND_TIMEOUT As Int32
		Get
			Dim retorno As Int32
			' Text that is not a whole number reads as 600, the value plantilla stores. The
			' version 27 step stores 180 instead.
			If Not Integer.TryParse(XmlConfiguracion.SelectSingleNode("//COMMAND_TIMEOUT").InnerText, retorno) Then
				Return 600
			Else
				Return retorno
			End If

		End Get
		Set(value As Int32)
			XmlConfiguracion.SelectSingleNode("//COMMAND_TIMEOUT").InnerText = value.ToString
		End Set
	End Property

	Shared Property USUARIO As String
		Get
			Dim retorno As String = XmlConfiguracion.SelectSingleNode("//USUARIO").InnerText
			Return retorno
		End Get
		Set(value As String)
			XmlConfiguracion.SelectSingleNode("//USUARIO").InnerText = value.ToString
		End Set
	End Property

	''' <summary>
	''' Writes a fresh version 3 file into the given folder, overwriting any CONFIGURACION.XML
	''' already there. It takes its values from the loaded document through the properties, so Init
	''' must have run first. Elements added after version 3 are not written.
	''' </summary>
	Shared Sub Migrar3(ByVal Path As String)
		Dim settings As XmlWriterSettings = New XmlWriterSettings
		settings.Indent = True
		Using writer As XmlWriter = XmlWriter.Create(Path & "\CONFIGURACION.XML", settings)
			writer.WriteStartDocument()
			writer.WriteStartElement("CONFIGURACION")

			writer.WriteElementString("VERSION", "3")

			writer.WriteElementString("SERVIDOR_SQLSERVER", SERVIDOR_SQLSERVER)

			writer.WriteElementString("INSTANCIA_SQLSERVER", INSTANCIA_SQLSERVER)


			writer.WriteElementString("PROXY_URI", PROXY_URI)

			writer.WriteElementString("PROXY_USER", PROXY_USER)

			' Written through the getter, so the element receives the decrypted value rather than
			' the stored encrypted text.
			writer.WriteElementString("PROXY_PASSWORD", PROXY_PASSWORD)


			writer.WriteElementString("HARDKEY_CONEXION", HARDKEY_CONEXION)

			writer.WriteElementString("HARDKEY_IP", HARDKEY_IP)

			writer.WriteElementString("CUIT", CUIT)

			writer.WriteElementString("LOAD_MAXIMIZED", LOAD_MAXIMIZED.ToString)
			writer.WriteEndElement() ' Cerrar el elemento Root
			writer.WriteEndDocument()
		End Using
	End Sub

	''' <summary>
	''' Template for a new file. Its VERSION must match the highest step in Init; otherwise new
	''' files would rerun steps and append elements the template already has. A new step needs its
	''' element added here and this number raised to match.
	''' </summary>
	Shared plantilla As String = "<CONFIGURACION>" & vbCrLf &
			"<VERSION>30</VERSION>" & vbCrLf & vbCrLf &
		"<SERVIDOR_SQLSERVER></SERVIDOR_SQLSERVER>" & vbCrLf & vbCrLf &
	"<INSTANCIA_SQLSERVER></INSTANCIA_SQLSERVER>" & vbCrLf & vbCrLf &
	"<LOGIN_NAME_SQLSERVER></LOGIN_NAME_SQLSERVER>" & vbCrLf & vbCrLf &
	"<PASSWORD_SQLSERVER></PASSWORD_SQLSERVER>" & vbCrLf & vbCrLf &
	"<NOMBRE_BASE_DATOS></NOMBRE_BASE_DATOS>" & vbCrLf & vbCrLf &
	 "<REGISTRO_CUIT></REGISTRO_CUIT>" & vbCrLf & vbCrLf &
	   "<CUIT></CUIT>" & vbCrLf & vbCrLf &
	 "<PROXY_URI></PROXY_URI>" & vbCrLf & vbCrLf &
	   "<PROXY_USER></PROXY_USER>" & vbCrLf & vbCrLf &
	   "<PROXY_PASSWORD></PROXY_PASSWORD>" & vbCrLf & vbCrLf &
	  "<HARDKEY_CONEXION></HARDKEY_CONEXION>" & vbCrLf & vbCrLf &
	 "<HARDKEY_IP></HARDKEY_IP>" & vbCrLf & vbCrLf &
	 "<TOOLTIP>1</TOOLTIP>" & vbCrLf & vbCrLf &
	 "<INTERFAZ_MDI>True</INTERFAZ_MDI>" & vbCrLf & vbCrLf &
 "<LOAD_MAXIMIZED>True</LOAD_MAXIMIZED>" & vbCrLf & vbCrLf &
   "<FORMS_MAXIMIZED>True</FORMS_MAXIMIZED>" & vbCrLf & vbCrLf &
 "<COMPROBANTES_1001></COMPROBANTES_1001>" & vbCrLf &
 "<SERVIDOR_SQLSERVER_CENTRAL></SERVIDOR_SQLSERVER_CENTRAL>" & vbCrLf &
"<INSTANCIA_SQLSERVER_CENTRAL></INSTANCIA_SQLSERVER_CENTRAL>" & vbCrLf &
"<LOGIN_NAME_SQLSERVER_CENTRAL></LOGIN_NAME_SQLSERVER_CENTRAL>" & vbCrLf &
 "<PASSWORD_SQLSERVER_CENTRAL></PASSWORD_SQLSERVER_CENTRAL>" & vbCrLf &
"<NOMBRE_BASE_DATOS_CENTRAL></NOMBRE_BASE_DATOS_CENTRAL>" & vbCrLf &
"<PATH_LOGO_PV></PATH_LOGO_PV>" & vbCrLf &
"<COMPROBANTES_1001></COMPROBANTES_1001>" & vbCrLf &
 "<VENTANA_INICIO></VENTANA_INICIO>" & vbCrLf &
"<INICIAR_TIQUEADORA_MAXIMIZADO></INICIAR_TIQUEADORA_MAXIMIZADO>" & vbCrLf & vbCrLf &
"<INICIAR_MENU_TIQUEADORA></INICIAR_MENU_TIQUEADORA>" & vbCrLf & vbCrLf &
"<TIPO_CONTROL_RTC></TIPO_CONTROL_RTC>" & vbCrLf & vbCrLf &
   "<INFORMAR_ACTUALIZACION_DISPONIBLE></INFORMAR_ACTUALIZACION_DISPONIBLE>" & vbCrLf & vbCrLf &
   "<VERSION_ACTUALIZACION_INFORMADA></VERSION_ACTUALIZACION_INFORMADA>" & vbCrLf & vbCrLf &
"<NOVEDADES_VERSION></NOVEDADES_VERSION>" & vbCrLf & vbCrLf &
   "<COMMAND_TIMEOUT>600</COMMAND_TIMEOUT>" & vbCrLf & vbCrLf &
"<USUARIO></USUARIO>" & "<PANTALLA_INICIAL></PANTALLA_INICIAL>" & vbCrLf &
 "</CONFIGURACION>"

End Class
