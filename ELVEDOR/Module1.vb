Imports ZenlaNix
Imports TelvoRo
Imports TelvoRo.mDB
Imports TelvoRo.oLicenciaGT
Imports TelvoRo.mTiposGeneral
Imports Fenix_Logger_GT
Imports Fenix_Mensajes_Pantalla_GT.oMessageBox
Imports AlnoNor.oSeguridad

Module Module1

    Public Const CONST_MENSAJE_ERROR_IF_SUGERENCIA As String = "Verifique las conexiones cableadas de su impresora fiscal, las luces de encendido y estado de online y reintente."

    Public FECHA_TRABAJO As Date = Date.Today

    ''' <summary>
    ''' Short.MinValue means this station has no scale number yet; it stays that way if the station
    ''' never sets one.
    ''' </summary>
    Public NUMERO_BASCULA As Short = Short.MinValue

    '' <summary>
    ''  Punto de entrada principal de la aplicación.
    '' </summary>
    Sub Main()

        'atrapo errores
        AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException
        'establezco el nombre del path donde está la base de datos - Carpeta Datos.
        PATH_ARCHIVOS_DE_PROGRAMA = Application.StartupPath

        'inicio la configuración de los paths locales.
        Try
            oConfiguracionPATHs.Init()
        Catch ex As Exception
            MostrarExepcion("No fue posible iniciar la configuración local.", "Main() > oConfiguracionLocal", ex, "Comuníquese con el soporte técnico.")
            End
        End Try

        ' When this branch runs, the user picks a folder, and cancelling uses the first path, as
        ' with a single one.
        If oConfiguracionPATHs.PATHS.Count > 1 Then 'solicitamos seleccionar el path donde están los archivos del programa

            With frmPaths

                .PARAMETRO_PATHS = oConfiguracionPATHs.PATHS
                .ShowDialog()

                If .CANCELADO = False Then

                    ' The second column of the first selected row holds the path, so the form must
                    ' return a selection whenever it is not cancelled.
                    oConfiguracionPATHs.PATH_ACTUAL = .lv.SelectedItems(0).SubItems(1).Text

                Else 'uso el primer path

                    oConfiguracionPATHs.PATH_ACTUAL = oConfiguracionPATHs.PATHS(0)

                End If

                .Dispose()

            End With

        Else 'uso el primer path

            ' This needs at least one configured path, or the index fails.
            oConfiguracionPATHs.PATH_ACTUAL = oConfiguracionPATHs.PATHS(0)

        End If

        'inicio la configuración de la PC
        Try
            oConfiguracionLocal.Init()
        Catch ex As Exception
            MostrarExepcion("No fue posible iniciar la configuración local.", "Main() > oConfiguracionLocal", ex, "Comuníquese con el soporte técnico.")
            End
        End Try

        Try
            oConfiguracionLocalBascula.Init()
        Catch ex As Exception
            MostrarExepcion("No fue posible iniciar la configuración dél módulo báscula.", "Main() > oConfiguracionLocalBascula", ex, "Comuníquese con el soporte técnico.")
            End
        End Try

        ' The log goes to the chosen program folder, so this must come after the path is settled.
        oLogger.PathLog = oConfiguracionPATHs.PATH_ACTUAL

        ' para visualizar bien en windows.
        Application.EnableVisualStyles()

        'si el servidor es vacío, solicitamos la ubicaciòn de la base de datos.
        If oConfiguracionLocalBascula.SERVIDOR_SQLSERVER = "" Then

            MostrarError("No se ha configurado la ubicación de la base de datos " & NOMBRE_BASE_DATOS, "Iniciando aplicacion.", "A continuación establezca la ubicación de la base de datos " & NOMBRE_BASE_DATOS)

            With frmBase_datos_buscar

                .ShowDialog()

                If .cancelado Then End

                .Dispose()

            End With

        End If

        'establezco los parámetros de conexión.
        ParametrosConexionBaseDatos(oConfiguracionLocalBascula.SERVIDOR_SQLSERVER, oConfiguracionLocalBascula.INSTANCIA_SQLSERVER, oConfiguracionLocalBascula.LOGIN_NAME_SQLSERVER, oConfiguracionLocalBascula.PASSWORD_SQLSERVER, oConfiguracionLocalBascula.NOMBRE_BASE_DATOS)

        'intento conectarme con la base de datos.
        Using conn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)

            Try
                ' Opening only tests that the server is reachable; Using closes it at once.
                conn.Open()
            Catch ex As Exception

                ' Cancelling the search form ends the program; otherwise startup goes on to the
                ' login without opening this connection again.
                MostrarError("No se ha configurado la ubicación de la base de datos " & NOMBRE_BASE_DATOS, "Iniciando aplicacion.", "A continuación establezca la ubicación de la base de datos " & NOMBRE_BASE_DATOS)

                With frmBase_datos_buscar
                    .ShowDialog()

                    If .cancelado Then End

                    .Dispose()
                End With

            End Try

        End Using

        'ejecuto el login.
        If Login("") = False Then
            End
        End If

        'PARA BÁSCULA, ALMACEN Y ETC.

        'si no existe el registro del cuit configurado, solicito seleccionarlo.
        If oTABLA_CUITS.SELECT_REGISTRO_CUIT(oConfiguracionLocalBascula.CUIT) = 0 Then

            ' A lookup result of 0 means the configured CUIT has no record.
            With frmBuscarCuit
                .ShowDialog()


                If Not .CANCELADO Then

                    'reemplazamos el cuit anterior por el nuevo cuit.
                    oConfiguracionLocalBascula.CUIT = oTABLA_CUITS.SELECT_CUIT(.PARAMETRO_REGISTRO)
                    ' Saving the choice keeps this prompt from showing on the next start.
                    oConfiguracionLocalBascula.Grabar()

                Else

                    End

                End If

                .Dispose()

            End With

        End If

        'obtengo el registro cuit.
        REGISTRO_CUIT = oTABLA_CUITS.SELECT_REGISTRO_CUIT(oConfiguracionLocalBascula.CUIT)

        ' Nothing can be weighed without scale records, so the program stops here.
        If oTABLA_BASCULAS.SELECT_COUNT() = 0 Then
            MostrarError("No se hallaron registros en la tabla de básculas.", "Inicio de Melrilia Gestión Total Básculas (GT-B)", "Solicite al administrador que ingrese los registros de báscula y luego reintente.")
            End
        End If


        'PARA BÁSCULA....

        'si el número de báscula asignada a este puesto no está establecido, lo solicito.
        If oConfiguracionLocalBascula.NUMERO_BASCULA = Short.MinValue Then

            MessageBox.Show("A continuación indique el número de báscula de este puesto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

            With frmParametros_numero_bascula
                .ShowDialog()
                .Dispose()
            End With

        End If

        ' The form may close without setting a number, so the global is copied only when one was
        ' set.
        If oConfiguracionLocalBascula.NUMERO_BASCULA <> Short.MinValue Then
            NUMERO_BASCULA = oConfiguracionLocalBascula.NUMERO_BASCULA
        End If

        ' This blocks until the menu form closes.
        Application.Run(frmMenu)

    End Sub

    Public Sub KeyPressed(ByRef e As KeyPressEventArgs, Optional ByVal Tipo As mTiposGeneral.KeyPressedENUM = KeyPressedENUM.Otros)

        ' Enter is swallowed and sent as Tab to move to the next field.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
            Exit Sub
        End If

        Select Case Tipo
            Case KeyPressedENUM.Importe
                ' The first character of Format(0, ".0") is the culture's decimal separator. With
                ' a comma culture, "0.0" formats as ",0", so a typed "." is swallowed and "," is
                ' sent instead.
                If e.KeyChar = "." And Left(Format(0, ".0"), 1) <> "." Then
                    e.Handled = True

                    SendKeys.Send(Left(Format(0, ".0"), 1))
                End If
            Case KeyPressedENUM.Cantidad
                ' Quantities take no decimal point, though only "." is blocked.
                If e.KeyChar = "." Then
                    e.Handled = True
                End If
            Case KeyPressedENUM.SoloMayusculas
                e.KeyChar = UCase(e.KeyChar)

        End Select



    End Sub



    Private Sub CurrentDomain_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)

        Try

            'esta linea debe estar al principio de todo error unhandled
            Dim ex As Exception = CType(e.ExceptionObject, Exception)
            ' The exception is logged with a stack frame that has file and line info.
            oLogger.e("Error", ex, New StackFrame(True))

        Catch ex As Exception
            Try
                MessageBox.Show("Fatal Non-UI Error. No se pudo registrar un error en el registro de errores no controlados. Razón: " & ex.Message, "Fatal Non-UI Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Finally
                ' Finally makes sure the application exits even if the message box throws.
                Application.Exit()
            End Try
        End Try

    End Sub

#Region "Licencia de Uso"

    Private Function CONTROL_LICENCIA() As Boolean

        ' The licence holds through the expiry date itself and fails from the day after.
        If CONST_FECHA_VENCE_NO_HK < Date.Today Then
            MostrarError("Fin de la licencia.", "ERROR", "Contacte a Melrilia Software por una licencia de uso.")
            Return False
        End If

        Return True

    End Function

    Public Function LICENCIA_VENCIDA(ByVal fecha As Date) As Boolean

        ' A date equal to the expiry date is still allowed.
        If fecha > CONST_FECHA_VENCE_NO_HK Then
            MostrarError("La fecha excede la licencia de uso." & vbCrLf & vbCrLf & "Comuníquese al soporte técnico 555-0100 o soporte@example.com.", "LICENCIA VENCIDA > NO HK", "", Nothing)
            Return True
        Else

            Return False
        End If

    End Function

#End Region

End Module
