Option Explicit On
Option Strict On

'''<summary>
'''Summary description for crTique_bascula_formato2_triplicado.
'''</summary>
Public Class crTique_bascula_formato2_triplicado
    Inherits Global.CrystalDecisions.CrystalReports.Engine.ReportClass
    
    Public Sub New()
        ' The layout is loaded from the embedded resource named below.
        MyBase.New
    End Sub
    
    Public Overrides Property ResourceName() As String
        Get
            ' Must match the embedded .rpt file name exactly.
            Return "crTique_bascula_formato2_triplicado.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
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
            ' Project namespace plus ResourceName; a namespace change must be mirrored here.
            Return "ELVEDOR.crTique_bascula_formato2_triplicado.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
End Class
