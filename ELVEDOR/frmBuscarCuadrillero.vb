Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

Public Class frmBuscarCuadrillero
    ''' <summary>
    ''' Stays True unless a row is accepted, so a caller reading it after the form closes by Cancel
    ''' or the window's close box sees the search as cancelled.
    ''' </summary>
    Public CANCELADO As Boolean = True
    ''' <summary>
    ''' Keeps Integer.MinValue until a row is accepted, so callers should check CANCELADO before
    ''' using it.
    ''' </summary>
    Public PARAMETRO_NUMERO As Integer = Integer.MinValue

    Dim dtRegistros As New DataTable
    Dim bsRegistros As New BindingSource

    Private Sub frmBuscarClientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Determinando el SQL con todos los datos requeridos
        Dim SQL As String = TelvoRo.oTABLA_CUADRILLEROS.SQL & " WHERE TABLA_CUADRILLEROS.REGISTRO_CUIT = @REGISTRO_CUIT"

        Using oCnn As New SqlClient.SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oCnn.Open()
            Using oDa As New SqlClient.SqlDataAdapter(SQL, oCnn)
                ' The query is parameterized and only returns the rows whose REGISTRO_CUIT matches
                ' mDB.REGISTRO_CUIT.
                oDa.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)

                'Rellenando el datatale
                oDa.Fill(Me.dtRegistros)

                'Asignando el contenido del DataTable al BindingSource
                bsRegistros.DataSource = dtRegistros
                ' Sorting on the BindingSource orders the rows by NOMBRE in the grid without
                ' changing the DataTable, and the Filter set later combines with this sort.
                bsRegistros.Sort = "NOMBRE"
                'Asignando el contenido del BindingSource al DataGridView
                dg.AutoGenerateColumns = False
                dg.DataSource = bsRegistros

            End Using
        End Using
    End Sub

    Private Sub dg_KeyDown(sender As Object, e As KeyEventArgs) Handles dg.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key keeps the grid from moving to the next row, so the row under the
            ' cursor is the one accepted.
            e.SuppressKeyPress = True
            cmdAceptar_Click(sender, e)
        End If
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        If dg.CurrentRow Is Nothing Then Exit Sub

        'Asignando el valor a las variables publicas

        CANCELADO = False
        ' The value comes from the designed dgcNumero column of the current row, which keeps its
        ' place in the sorted and filtered view.
        PARAMETRO_NUMERO = Convert.ToInt32(dg.CurrentRow.Cells("dgcNumero").Value)
        Me.Close()


    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click

        CANCELADO = True
        Me.Close()
    End Sub

    Private Sub Filtro()
        Dim FILTRO As String = ""

        'Determinando el filtro por nombre
        If txtNombre.Text <> "" Then
            ' Single quotes are doubled so a name like O'Hara stays inside the LIKE string literal
            ' of the filter expression.
            FILTRO = "AND NOMBRE LIKE '%" & txtNombre.Text.Replace("'", "''") & "%'"
        End If

        'Determinando el filtro documento
        If txtNumero_documento.Text <> "" Then

            FILTRO = FILTRO & " AND NUMERO_DOCUMENTO LIKE '%" & txtNumero_documento.Text.Replace("'", "''") & "%'"
        End If

        'Aplicando el filtro al binding Source
        Try

            If FILTRO <> "" Then
                ' The first clause starts with "AND " or " AND ", and both lose their leading
                ' connector after four characters, e.g. " AND NUMERO_DOCUMENTO LIKE '%12%'"
                ' becomes " NUMERO_DOCUMENTO LIKE '%12%'".
                bsRegistros.Filter = FILTRO.Substring(4)
            Else
                bsRegistros.Filter = ""
            End If
        Catch ex As Exception
            ' A filter expression the BindingSource rejects raises here, and the error is shown
            ' instead of escaping the TextChanged event.
            oMessageBox.MostrarError(ex.Message, "BUSCAR > CUADRILLERO", "La cadena de texto que introdujo contiene caracteres no válidos como ""-"".", Nothing)
        End Try
    End Sub

    Private Sub txtNombre_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombre.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ALFA)
    End Sub

    Private Sub txtNumero_documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_documento.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ALFA)
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        Filtro()
    End Sub

    Private Sub txtNumero_documento_TextChanged(sender As Object, e As EventArgs) Handles txtNumero_documento.TextChanged
        Filtro()
    End Sub


End Class
