' Stand-in for CrystalDecisions.CrystalReports.Engine of SAP Crystal Reports (a report renderer, not to be had).
' Written from its callers (ELVEDOR oImprimirTique and the report classes): a report draws nothing, it keeps
' what the program hands it (connection, logon, data tables, parameter values, subreports), and the
' CrystalReportViewer stand-in lists those as text.
Imports System.ComponentModel

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Public ReadOnly Property DataSourceConnections As New List(Of ConnectionInfo) From {New ConnectionInfo}
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property Subreports As New ColeccionPorNombre(Of ReportDocument)

        ''' <summary>
        ''' There is no saved data to read again: nothing to do.
        ''' </summary>
        Public Sub Refresh()
        End Sub

        ''' <summary>
        ''' There is no report layout to check the tables against: nothing to do.
        ''' </summary>
        Public Sub VerifyDatabase()
        End Sub

        ''' <summary>
        ''' Unloads the report: lets go of the data tables, parameter values and subreports it holds.
        ''' </summary>
        Public Sub Close()
            For Each subreporte In Subreports.Values
                subreporte.Close()
            Next
            Subreports.Clear()
            Database.Tables.Clear()
            DataDefinition.ParameterFields.Clear()
        End Sub

        Public Sub SetParameterValue(ByVal nombre As String, ByVal valor As Object)
            Dim campo As ParameterFieldDefinition = DataDefinition.ParameterFields.Find(Function(p) p.Name = nombre)
            If campo Is Nothing Then
                campo = New ParameterFieldDefinition With {.Name = nombre}
                DataDefinition.ParameterFields.Add(campo)
            End If
            campo.CurrentValue = valor
        End Sub

    End Class

    ''' <summary>
    ''' Base of the report classes the designer writes; they override these three properties.
    ''' </summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property IntegratedSecurity As Boolean
        Public Property UserID As String = ""
        Public Property Password As String = ""

        Public Sub SetConnection(ByVal servidor As String, ByVal baseDatos As String, ByVal seguridadIntegrada As Boolean)
            ServerName = servidor
            DatabaseName = baseDatos
            IntegratedSecurity = seguridadIntegrada
        End Sub

        Public Sub SetLogon(ByVal usuario As String, ByVal password As String)
            UserID = usuario
            Me.Password = password
        End Sub
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New ColeccionPorNombre(Of Table)
    End Class

    Public Class Table
        Public Property DataSource As Object

        Public Sub SetDataSource(ByVal datos As Object)
            DataSource = datos
        End Sub
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New List(Of ParameterFieldDefinition)
    End Class

    Public Class ParameterFieldDefinition
        Implements Global.CrystalDecisions.[Shared].IParameterField

        Public Property Name As String
        Public Property CurrentValue As Object
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class Section
    End Class

    ''' <summary>
    ''' Tables and subreports, found by name; a name not met before gets a new empty entry, since there is no
    ''' report file that would list them.
    ''' </summary>
    Public Class ColeccionPorNombre(Of T As New)
        Inherits Dictionary(Of String, T)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Default Public Shadows ReadOnly Property Item(ByVal nombre As String) As T
            Get
                If Not ContainsKey(nombre) Then Add(nombre, New T)
                Return MyBase.Item(nombre)
            End Get
        End Property
    End Class

End Namespace
