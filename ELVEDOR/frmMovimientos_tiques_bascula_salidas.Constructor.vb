' Loads the current day's scale tickets for the session's registro CUIT into a grid and totals
' them. The constructor hides audit columns from non-supervisors, fills the shared table, binds it
' to the grid through the sorted binding source, then calls TOTALIZA. The menu handler refills
' that same table and calls TOTALIZA again, so the grid updates without being rebound.
Imports System.Data.SqlClient

Imports TelvoRo

Partial Public Class frmMovimientos_tiques_bascula_salidas
    Inherits System.Windows.Forms.Form

    Private dtREGISTROS As New DataTable
    Private bsRegistros As New BindingSource

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        If oSEGURIDAD_USUARIOS_GRUPOS.EXISTE(mDB.USUARIO, "SUPERVISORES") Then
            dgcf_alta.Visible = True
            dgcf_modi.Visible = True
            dgcUsuario.Visible = True
        Else
            dgcf_alta.Visible = False
            dgcf_modi.Visible = False
            dgcUsuario.Visible = False
        End If
        Me.WindowState = FormWindowState.Maximized

        Using oCn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oCn.Open()
            Dim iSQL As String = oTIQUES_BASCULA.SQL & " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA.FECHA = @FECHA ORDER BY TIQUES_BASCULA.FECHA, TIQUES_BASCULA.REGISTRO"

            Using oDA As New SqlDataAdapter(iSQL, oCn)
                oDA.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", CStr(mDB.REGISTRO_CUIT))
                ' The date is sent as a yyyyMMdd string, so a ticket is matched only when FECHA
                ' holds that exact text for today.
                oDA.SelectCommand.Parameters.AddWithValue("@FECHA", Format(DateTime.Today, "yyyyMMdd"))
                dtREGISTROS.Rows.Clear()
                oDA.Fill(dtREGISTROS)
                ' The key is set after the first Fill, so later fills update rows with the same
                ' REGISTRO instead of adding duplicates.
                dtREGISTROS.PrimaryKey = New DataColumn() {dtREGISTROS.Columns("REGISTRO")}
                bsRegistros.DataSource = dtREGISTROS
                ' This sort, not the SQL ORDER BY, sets the order the grid shows.
                bsRegistros.Sort = "FECHA, NUMERO_BASCULA, NUMERO_TIQUE"

                dg.AutoGenerateColumns = False
                dg.DataSource = bsRegistros
            End Using
        End Using

        TOTALIZA()
    End Sub
    Private Sub FiltroHoyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FiltroHoyToolStripMenuItem.Click
        Using oCn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oCn.Open()
            Dim iSQL As String = oTIQUES_BASCULA.SQL & " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA.FECHA = @FECHA ORDER BY TIQUES_BASCULA.FECHA, TIQUES_BASCULA.REGISTRO"

            Using oDA As New SqlDataAdapter(iSQL, oCn)
                oDA.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", CStr(mDB.REGISTRO_CUIT))
                oDA.SelectCommand.Parameters.AddWithValue("@FECHA", Format(DateTime.Today, "yyyyMMdd"))
                ' The rows are cleared but the table object is kept, which leaves the binding
                ' source and grid attached.
                dtREGISTROS.Rows.Clear()
                oDA.Fill(dtREGISTROS)

                ' The grid reads the refilled table through the binding source, so zero rows means
                ' nothing matched today.
                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End Using
        End Using

        TOTALIZA()
    End Sub
End Class
