''' <summary>
''' Lists the program's working folders (PATH_CONFIGURACION.XML) for Sub Main: the first column is
''' the number, the second the folder, which the caller reads from the selected row when CANCELADO
''' is False.
''' </summary>
Public Class frmPaths
    Public PARAMETRO_PATHS As New List(Of String)
    Public CANCELADO As Boolean = True

    Private Sub frmPaths_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        For x = 0 To PARAMETRO_PATHS.Count - 1
            lv.Items.Add((x + 1).ToString).SubItems.Add(PARAMETRO_PATHS(x))
        Next

        If lv.Items.Count > 0 Then lv.Items(0).Selected = True

    End Sub

    Private Sub lv_DoubleClick(sender As Object, e As EventArgs) Handles lv.DoubleClick
        cmdAceptar_Click(sender, e)
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' The caller reads the selected row, so there must be one.
        If lv.SelectedItems.Count = 0 Then Exit Sub

        CANCELADO = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

End Class
