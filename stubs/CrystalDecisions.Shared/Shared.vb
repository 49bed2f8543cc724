' Stand-in for CrystalDecisions.Shared of SAP Crystal Reports (a report renderer, not to be had): only the
' names that ELVEDOR's report classes (cListados_movimientos_compras_tique_por_fecha.Designer.vb) use.

Namespace CrystalDecisions.[Shared]

    ''' <summary>
    ''' Named only in the ToolboxBitmap attribute of the report classes.
    ''' </summary>
    Public Class ExportOptions
    End Class

    ''' <summary>
    ''' Argument of ICachedReport.GetCustomizedCacheKey.
    ''' </summary>
    Public Class RequestContext
    End Class

    ''' <summary>
    ''' Type of the Parameter_* properties of the report classes.
    ''' </summary>
    Public Interface IParameterField
    End Interface

End Namespace
