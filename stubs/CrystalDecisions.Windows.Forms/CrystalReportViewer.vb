' Stand-in for CrystalReportViewer of SAP Crystal Reports' CrystalDecisions.Windows.Forms (a report renderer, not
' to be had). Written from its caller (ELVEDOR oImprimirTique: frmReportesViewerTique.crv.ReportSource). It draws
' no report: it lists as text what the report was given (connection, parameter values, data tables and
' subreports), so a person can see it. The connection password is not shown.
Imports System.Text
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly txtInforme As New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False,
            .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9)}
        Private _ReportSource As Object

        Public Sub New()
            Controls.Add(txtInforme)
        End Sub

        Public Property ReportSource As Object
            Get
                Return _ReportSource
            End Get
            Set(value As Object)
                _ReportSource = value
                Dim texto As New StringBuilder
                ' Only a ReportDocument is listed here; any other value, such as the path of a
                ' report file, which the library's viewer would load and show, leaves the text box
                ' empty, though ReportSource still returns that value.
                If TypeOf value Is ReportDocument Then Listar(texto, CType(value, ReportDocument), "")
                txtInforme.Text = texto.ToString()
            End Set
        End Property

        Private Shared Sub Listar(ByVal texto As StringBuilder, ByVal informe As ReportDocument, ByVal sangria As String)
            texto.AppendLine(sangria & "Informe: " & informe.GetType().Name)
            For Each conexion As ConnectionInfo In informe.DataSourceConnections
                texto.AppendLine(sangria & "Conexión: servidor " & conexion.ServerName & ", base de datos " & conexion.DatabaseName &
                    ", seguridad integrada " & conexion.IntegratedSecurity & ", usuario " & conexion.UserID)
            Next
            For Each campo As ParameterFieldDefinition In informe.DataDefinition.ParameterFields
                texto.AppendLine(sangria & "Parámetro " & campo.Name & " = " & Convert.ToString(campo.CurrentValue))
            Next
            For Each tabla As KeyValuePair(Of String, Table) In informe.Database.Tables
                texto.AppendLine(sangria & "Tabla " & tabla.Key & ":")
                If TypeOf tabla.Value.DataSource Is DataTable Then
                    Dim datos As DataTable = CType(tabla.Value.DataSource, DataTable)
                    For Each fila As DataRow In datos.Rows
                        Dim valores As New List(Of String)
                        For Each columna As DataColumn In datos.Columns
                            valores.Add(columna.ColumnName & "=" & Convert.ToString(fila(columna)))
                        Next
                        texto.AppendLine(sangria & "  " & String.Join("; ", valores))
                    Next
                Else
                    texto.AppendLine(sangria & "  " & Convert.ToString(tabla.Value.DataSource))
                End If
            Next
            For Each subinforme As KeyValuePair(Of String, ReportDocument) In informe.Subreports
                texto.AppendLine(sangria & "Subinforme " & subinforme.Key & ":")
                Listar(texto, subinforme.Value, sangria & "    ")
            Next
        End Sub

    End Class

End Namespace
