Option Explicit On
Option Strict On

'''<summary>
'''Summary description for cListados_movimientos_compras_tiques_materia_prima_por_fecha_resumido.
'''</summary>
Public Class cListados_movimientos_compras_tiques_materia_prima_por_fecha_resumido
    Inherits Global.CrystalDecisions.CrystalReports.Engine.ReportClass
    
    ''' <summary>
    ''' The layout is not built in code; the base class loads it from the embedded resource named
    ''' below.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Overrides Property ResourceName() As String
        Get
            ' Must match the .rpt file embedded in this project; renaming one without the other
            ' breaks loading.
            Return "cListados_movimientos_compras_tiques_materia_prima_por_fecha_resumido.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Fixed at True; the setter ignores any value.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    Public Overrides Property FullResourceName() As String
        Get
            ' This is the project namespace followed by ResourceName, which is how embedded
            ' resources are named; a namespace change must be mirrored here.
            Return "ELVEDOR.cListados_movimientos_compras_tiques_materia_prima_por_fecha_resumido.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Browsable(false) keeps this out of the designer's property grid, and Hidden keeps the
    ''' designer from writing it into form code.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_NOMBRE_SOFTWARE() As Global.CrystalDecisions.[Shared].IParameterField
        Get
            ' Parameters are taken by position, not by name, so the order of fields in the .rpt
            ' must stay as indexed here, from 0 through 7.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_TITULO() As Global.CrystalDecisions.[Shared].IParameterField
        Get
            ' Index 1 must be the title field of the layout; reordering parameters in the .rpt
            ' shifts every property below.
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_NOMBRE_EMPRESA() As Global.CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_REGISTRO_CUIT() As Global.CrystalDecisions.[Shared].IParameterField
        Get
            ' Holds the company's record number, as in mDB.REGISTRO_CUIT, rather than the CUIT
            ' text itself.
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_DIRECCION_EMPRESA() As Global.CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_CUIT_EMPRESA() As Global.CrystalDecisions.[Shared].IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_FECHA_HASTA() As Global.CrystalDecisions.[Shared].IParameterField
        Get
            ' The end date is at index 6, before the start date at 7; a caller that sets them by
            ' index must not swap them.
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_FECHA_DESDE() As Global.CrystalDecisions.[Shared].IParameterField
        Get
            ' The last parameter, so the layout must define at least eight, or this index fails.
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property
End Class
