' Keeps a list of folder paths in an XML file under the program folder, holding the parsed
' document in shared state. Init must run first: it loads the file or builds it from the template,
' seeds an empty list with the program folder, and upgrades a version-1 file's single PATH into a
' PATHS list. VERSION and PATHS edit only the in-memory document; Grabar writes it to disk.
Imports System.Xml
Imports System.IO
Imports TelvoRo.mDB

Public Class oConfiguracionPATHs
  Private Shared PATH_CONFIGURACION As String
  Private Shared XmlConfiguracion As XmlDocument
  ''' <summary>
  ''' Template for a new file; its empty PATH entry is replaced by the PATHS setter right after
  ''' loading.
  ''' </summary>
  Shared plantilla As String = "<CONFIGURACION>" & vbCrLf & _
                               "<VERSION>2</VERSION>" & vbCrLf & _
                               "<PATHS>" & vbCrLf & _
                               "<PATH></PATH>" & vbCrLf & _
                               "</PATHS>" & vbCrLf & _
                               "</CONFIGURACION>"

  Public Shared PATH_ACTUAL As String = ""

  Public Shared Sub Init()
    XmlConfiguracion = New XmlDocument
    PATH_CONFIGURACION = PATH_ARCHIVOS_DE_PROGRAMA & "\PATH_CONFIGURACION.XML"

    If File.Exists(PATH_CONFIGURACION) Then
      XmlConfiguracion.Load(PATH_CONFIGURACION)

      ' AndAlso matters here: a version-1 file has no PATHS node, so reading PATHS there would
      ' dereference Nothing.
      If VERSION >= 2 AndAlso PATHS.Count = 0 Then
        PATHS = New List(Of String)({PATH_ARCHIVOS_DE_PROGRAMA})
        Grabar()
      End If
    Else
      XmlConfiguracion.LoadXml(plantilla)
      PATHS = New List(Of String)({PATH_ARCHIVOS_DE_PROGRAMA})
      Grabar()
    End If

    If VERSION < 2 Then
      ' Takes the first PATH anywhere in the document, the lone entry of the old format, and moves
      ' its text under a new PATHS element.
      Dim pathAnterior = XmlConfiguracion.SelectSingleNode("//PATH").InnerText
      XmlConfiguracion.SelectSingleNode("CONFIGURACION").RemoveChild(XmlConfiguracion.SelectSingleNode("//PATH"))
      XmlConfiguracion.SelectSingleNode("CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("PATHS")) _
                                      .AppendChild(XmlConfiguracion.CreateElement("PATH")) _
                                      .AppendChild(XmlConfiguracion.CreateTextNode(pathAnterior))
      VERSION = 2
      Grabar()
    End If
  End Sub

  Public Shared Sub Grabar()
    XmlConfiguracion.Save(PATH_CONFIGURACION)
  End Sub

  Public Shared Property VERSION As Integer
    Get
      Return Integer.Parse(XmlConfiguracion.SelectSingleNode("//VERSION").InnerText)
    End Get
    Set(value As Integer)
      XmlConfiguracion.SelectSingleNode("//VERSION").InnerText = value.ToString
    End Set
  End Property

  Public Shared Property PATHS As List(Of String)
    Get
      Dim listadoDePaths = New List(Of String)
      Dim nodoPaths = XmlConfiguracion.SelectSingleNode("//PATHS")
      For x = 0 To nodoPaths.ChildNodes.Count - 1
        listadoDePaths.Add(nodoPaths.ChildNodes(x).InnerText)
      Next
      Return listadoDePaths
    End Get
    Set(value As List(Of String))
      Dim nodoPaths = XmlConfiguracion.SelectSingleNode("//PATHS")
      ' RemoveAll also drops any attributes of PATHS; then one PATH element is appended per
      ' string, in list order.
      nodoPaths.RemoveAll() 'borro todos los nodos hijos
      For Each path In value
        Dim nodoPath = XmlConfiguracion.CreateElement("PATH")
        nodoPath.AppendChild(XmlConfiguracion.CreateTextNode(path))

        nodoPaths.AppendChild(nodoPath)
      Next
    End Set
  End Property
End Class
