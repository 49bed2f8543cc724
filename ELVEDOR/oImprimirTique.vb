' Builds Crystal Reports documents for a scale ticket from a record number and shows one in a
' modal viewer. Each builder fills an in-memory COPIAS table with rows keyed by mDB.REGISTRO_CUIT
' and the record. It then points the report's database connection at the server and credentials
' held in mDB, binds COPIAS to the report and verifies the database. Imprimir uses only the second
' builder and disposes the viewer and the report once the dialog closes.
Imports TelvoRo
Imports ZenlaNix

Class oImprimirTique
    Public Shared Sub Imprimir(ByVal registro As Integer)

        ' Reporte is created here, so this method closes and disposes it after the viewer is done.
        Dim Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument = CrearReportDocumentTiqueBasculaFormato2(registro)
        frmReportesViewerTique.crv.ReportSource = Reporte

        frmReportesViewerTique.Text = "TIQUE BASCULA"
        ' ShowDialog blocks until the viewer closes, so the report is still open while it is
        ' displayed.
        frmReportesViewerTique.ShowDialog()
        frmReportesViewerTique.Dispose()
        Reporte.Close()
        Reporte.Dispose()

    End Sub
    Public Shared Function CrearReportDocumentTiqueBasculaFormato1(ByVal Registro As Integer) As CrystalDecisions.CrystalReports.Engine.ReportDocument


        Dim RD As New crTique_bascula

        Dim ds As New DataSetMovimientos_salida_imprimir

        ' One row per copy count: 3 gives rows 0 to 2 with COPIA 1, 2 and 3, and 0 leaves COPIAS
        ' empty. Item(i) finds each new row because the table starts empty.
        For i As Integer = 0 To oTABLA_CUITS.SELECT_COPIAS_TIQUES_BASCULA(mDB.REGISTRO_CUIT) - 1

            ds.COPIAS.AddCOPIASRow(ds.COPIAS.NewCOPIASRow())

            ds.COPIAS.Item(i).REGISTRO_CUIT = mDB.REGISTRO_CUIT
            ds.COPIAS.Item(i).REGISTRO = Registro
            ds.COPIAS.Item(i).COPIA = CByte(i + 1)
        Next

        RD.Refresh()


        RD.DataSourceConnections.Item(0).SetConnection(mDB.SERVIDOR_SET_CONECTION_CRYSTAL, mDB.NOMBRE_BASE_DATOS, mDB.INTEGRATED_SECURITY)
        RD.DataSourceConnections.Item(0).SetLogon(mDB.LOGIN_NAME_SQLSERVER, mDB.PASSWORD_SQLSERVER)

        ' COPIAS comes from these in-memory rows, while the other report tables use the SQL
        ' connection set just above.
        RD.Database.Tables.Item("COPIAS").SetDataSource(ds.COPIAS)
        RD.VerifyDatabase()

        RD.SetParameterValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        RD.SetParameterValue("REGISTRO", Registro)
        RD.SetParameterValue("NOMBRE_EMPRESA", oTABLA_CUITS.SELECT_NOMBRE(mDB.REGISTRO_CUIT))
        RD.SetParameterValue("CUIT_EMPRESA", oTABLA_CUITS.SELECT_CUIT(mDB.REGISTRO_CUIT))
        ' Address and locality come from the scale numbered in the local configuration.
        RD.SetParameterValue("DIRECCION", oTABLA_BASCULAS.SELECT_DIRECCION(oConfiguracionLocalBascula.NUMERO_BASCULA))
        RD.SetParameterValue("LOCALIDAD_PROVINCIA", oTABLA_BASCULAS.SELECT_LOCALIDAD(oConfiguracionLocalBascula.NUMERO_BASCULA) & " - " & oTABLA_BASCULAS.SELECT_PROVINCIA(oConfiguracionLocalBascula.NUMERO_BASCULA))
        RD.SetParameterValue("NUMERO_OPERADOR_INYM", oTABLA_CUITS.SELECT_NUMERO_OPERADOR_INYM(mDB.REGISTRO_CUIT))

        Return RD
    End Function
    Public Shared Function CrearReportDocumentTiqueBasculaFormato2(ByVal Registro As Integer) As CrystalDecisions.CrystalReports.Engine.ReportDocument


        Dim RD As New crTique_bascula_formato2_triplicado

        Dim ds As New DataSetMovimientos_salida_imprimir

        ' A single row with COPIA 0 is bound to all three subreports.
        ds.COPIAS.AddCOPIASRow(ds.COPIAS.NewCOPIASRow())
        ds.COPIAS.Item(0).REGISTRO_CUIT = mDB.REGISTRO_CUIT
        ds.COPIAS.Item(0).REGISTRO = Registro
        ds.COPIAS.Item(0).COPIA = 0

        RD.Refresh()

        ' Each subreport needs its own connection, logon and COPIAS binding.
        RD.Subreports.Item("TIQUE1").DataSourceConnections.Item(0).SetConnection(mDB.SERVIDOR_SET_CONECTION_CRYSTAL, mDB.NOMBRE_BASE_DATOS, mDB.INTEGRATED_SECURITY)
        RD.Subreports.Item("TIQUE1").DataSourceConnections.Item(0).SetLogon(mDB.LOGIN_NAME_SQLSERVER, mDB.PASSWORD_SQLSERVER)
        RD.Subreports.Item("TIQUE1").Database.Tables.Item("COPIAS").SetDataSource(ds.COPIAS)

        RD.Subreports.Item("TIQUE2").DataSourceConnections.Item(0).SetConnection(mDB.SERVIDOR_SET_CONECTION_CRYSTAL, mDB.NOMBRE_BASE_DATOS, mDB.INTEGRATED_SECURITY)
        RD.Subreports.Item("TIQUE2").DataSourceConnections.Item(0).SetLogon(mDB.LOGIN_NAME_SQLSERVER, mDB.PASSWORD_SQLSERVER)
        RD.Subreports.Item("TIQUE2").Database.Tables.Item("COPIAS").SetDataSource(ds.COPIAS)

        RD.Subreports.Item("TIQUE3").DataSourceConnections.Item(0).SetConnection(mDB.SERVIDOR_SET_CONECTION_CRYSTAL, mDB.NOMBRE_BASE_DATOS, mDB.INTEGRATED_SECURITY)
        RD.Subreports.Item("TIQUE3").DataSourceConnections.Item(0).SetLogon(mDB.LOGIN_NAME_SQLSERVER, mDB.PASSWORD_SQLSERVER)
        RD.Subreports.Item("TIQUE3").Database.Tables.Item("COPIAS").SetDataSource(ds.COPIAS)

        RD.VerifyDatabase()

        Return RD
    End Function


End Class
