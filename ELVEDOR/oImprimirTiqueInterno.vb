' Imprimir builds the report with CrearReportDocumentTiqueInterno, shows it modally in the shared
' frmReportesViewerTique, then frees the viewer and the report. Building the report fills an
' in-memory COPIAS table with one row per copy, points the report's connection at the session
' values in mDB, binds COPIAS and sets the parameters for the company and this station's scale.
Imports TelvoRo
Imports ZenlaNix

''' <summary>
''' Prints an internal ticket (TIQUES_BASCULA_INTERNOS) the way oImprimirTique prints a purchase
''' ticket: the report is shown in frmReportesViewerTique.
''' </summary>
Class oImprimirTiqueInterno

    Public Shared Sub Imprimir(ByVal registro As Integer)

        Dim Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument = CrearReportDocumentTiqueInterno(registro)
        frmReportesViewerTique.crv.ReportSource = Reporte

        frmReportesViewerTique.Text = "TIQUE BASCULA INTERNO"
        frmReportesViewerTique.ShowDialog()
        ' The report is closed only after ShowDialog returns and the viewer is disposed, since the
        ' viewer displays it until then.
        frmReportesViewerTique.Dispose()
        Reporte.Close()
        Reporte.Dispose()

    End Sub
    ''' <summary>
    ''' Single layout, repeated once for each copy set up for the current company, as Formato1 of
    ''' the purchase ticket.
    ''' </summary>
    Public Shared Function CrearReportDocumentTiqueInterno(ByVal Registro As Integer) As CrystalDecisions.CrystalReports.Engine.ReportDocument

        Dim RD As New crTique_bascula_interno

        Dim ds As New DataSetMovimientos_salida_imprimir

        ' With 3 copies, i runs from 0 to 2 and gives COPIA 1, 2 and 3. With 0 copies the loop
        ' does not run and COPIAS stays empty. A count above 255 would overflow in CByte.
        For i As Integer = 0 To oTABLA_CUITS.SELECT_COPIAS_TIQUES_BASCULA(mDB.REGISTRO_CUIT) - 1

            ds.COPIAS.AddCOPIASRow(ds.COPIAS.NewCOPIASRow())

            ' The dataset is new, so Item(i) is the row added just above.
            ds.COPIAS.Item(i).REGISTRO_CUIT = mDB.REGISTRO_CUIT
            ds.COPIAS.Item(i).REGISTRO = Registro
            ds.COPIAS.Item(i).COPIA = CByte(i + 1)
        Next

        RD.Refresh()

        ' The connection is set before COPIAS is bound, so the report's other tables read from SQL
        ' Server while COPIAS reads the rows built above.
        RD.DataSourceConnections.Item(0).SetConnection(mDB.SERVIDOR_SET_CONECTION_CRYSTAL, mDB.NOMBRE_BASE_DATOS, mDB.INTEGRATED_SECURITY)
        RD.DataSourceConnections.Item(0).SetLogon(mDB.LOGIN_NAME_SQLSERVER, mDB.PASSWORD_SQLSERVER)

        RD.Database.Tables.Item("COPIAS").SetDataSource(ds.COPIAS)
        RD.VerifyDatabase()

        ' REGISTRO_CUIT and REGISTRO are the same values written into each COPIAS row. With
        ' locality X and province Y, LOCALIDAD_PROVINCIA reads "X - Y".
        RD.SetParameterValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        RD.SetParameterValue("REGISTRO", Registro)
        RD.SetParameterValue("NOMBRE_EMPRESA", oTABLA_CUITS.SELECT_NOMBRE(mDB.REGISTRO_CUIT))
        RD.SetParameterValue("CUIT_EMPRESA", oTABLA_CUITS.SELECT_CUIT(mDB.REGISTRO_CUIT))
        RD.SetParameterValue("DIRECCION", oTABLA_BASCULAS.SELECT_DIRECCION(oConfiguracionLocalBascula.NUMERO_BASCULA))
        RD.SetParameterValue("LOCALIDAD_PROVINCIA", oTABLA_BASCULAS.SELECT_LOCALIDAD(oConfiguracionLocalBascula.NUMERO_BASCULA) & " - " & oTABLA_BASCULAS.SELECT_PROVINCIA(oConfiguracionLocalBascula.NUMERO_BASCULA))

        ' The caller owns the returned report and must close and dispose it, as Imprimir does.
        Return RD
    End Function

End Class
