' Maintains the SQL Server security tables: users, user groups, the links between users and
' groups, and per-group permissions for each system, menu and module. Group maintenance, user
' linking and permission editing each show their own copy of SEGURIDAD_GRUPOS, so a group insert
' or delete reloads all three. Permission editing runs from system to a fixed menu list, then to
' modules read from SEGURIDAD_MODULOS, then to five checkboxes. Each checkbox's visibility comes
' from the module row and its state from the selected group. The bActualizar flag keeps loading
' those values apart from user edits, which are written straight away, each in its own connection
' and committed transaction.
Imports System.Data.OleDb
Imports TelvoRo
Imports TelvoRo.mDB
Imports Sylania_Encripta_Lib

''' <summary>
''' One form that handles users, groups, user-group links and group permissions. Every database call
''' opens a new connection from CADENA_CONEXION_SQLSERVER(Integer.MinValue), so no connection or
''' transaction is kept between events.
''' </summary>
Public Class frmABMUsuarios
    ''' <summary>
    ''' Gate for the five permission CheckedChanged handlers. While it is False, setting a checkbox
    ''' from code does not write to the database. txtModulosPermisos_SelectedIndexChanged clears it
    ''' while it loads stored values and sets it back to True at the end.
    ''' txtGruposPermisos_SelectedIndexChanged clears it before blanking the boxes.
    ''' </summary>
    Dim bActualizar As Boolean = True
    ''' <summary>
    ''' Users are loaded before CargaListBoxGrupos because that method splits groups by whatever
    ''' txtUsuario.Text holds at that moment.
    ''' </summary>
    Private Sub frmABM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargaUsuarios()
        CargaListBoxGrupos()
        CargaGrupos()
        CargaGruposPermisos()

        ' SISTEMAS
        txtSistema.Items.Add("GESTION")
        ' Only these two systems exist, and txtSistema_SelectedIndexChanged has a case for each of
        ' them.
        txtSistema.Items.Add("BASCULA")
        ' Setting the index fires txtSistema_SelectedIndexChanged, which fills txtMenu with the
        ' GESTION menus before the form is first shown.
        txtSistema.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Fills the module list for a whole system, with no menu filter, sorted by module name. The
    ''' menu-level handler txtMenuPermisos_SelectedIndexChanged narrows the same query by MENU.
    ''' </summary>
    Private Sub CargaModulosPermisos(ByVal sistema As String)

        ' Cleared first so modules from an earlier system are not mixed with the new result.
        txtModulos.Items.Clear()

        ' Abro la conexion
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT * FROM SEGURIDAD_MODULOS WHERE SISTEMA = @SISTEMA ORDER BY MODULO", cn)

                ' The system is passed as a parameter, so the value goes to SQL Server as data and
                ' is not spliced into the query text.
                cmd.Parameters.AddWithValue("@SISTEMA", sistema)
                Dim dataReader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                Do While dataReader.Read()
                    txtModulos.Items.Add(dataReader("modulo").ToString)
                Loop

            End Using

        End Using

    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refills the user combo from SEGURIDAD_USUARIOS in the order the server returns. It is called
    ''' at load and again after a delete.
    ''' </summary>
    Private Sub CargaUsuarios()

        ' USUARIOS
        txtUsuario.Items.Clear()

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT * FROM SEGURIDAD_USUARIOS", cn)
                Dim dataReader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                Do While dataReader.Read()
                    txtUsuario.Items.Add(dataReader("usuario").ToString)
                Loop
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Splits every group between two lists for the current user. Groups for which
    ''' oSEGURIDAD_USUARIOS_GRUPOS.EXISTE returns False go to txtGrupoUsuarios1, which holds the
    ''' groups that can be linked. The others go to txtGrupoUsuarios2, which holds the groups that
    ''' can be unlinked. Example: groups A, B and C with the user linked to B gives A and C in the
    ''' first list and B in the second.
    ''' </summary>
    Private Sub CargaListBoxGrupos()

        ' GRUPOS DE USUARIOS
        txtGrupoUsuarios1.Items.Clear()
        ' Both lists are cleared because every group is added to exactly one of them on each
        ' reload.
        txtGrupoUsuarios2.Items.Clear()

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT * FROM SEGURIDAD_GRUPOS", cn)
                Dim dataReader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                Do While dataReader.Read()
                    ' EXISTE is called once per group row while the reader is still open on this
                    ' connection.
                    If Not oSEGURIDAD_USUARIOS_GRUPOS.EXISTE(txtUsuario.Text, dataReader("grupo").ToString) Then
                        txtGrupoUsuarios1.Items.Add(dataReader("grupo").ToString)
                    Else
                        txtGrupoUsuarios2.Items.Add(dataReader("grupo").ToString)
                    End If
                Loop
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Fills the group maintenance combo. Its selection drives the comment box and the delete
    ''' button.
    ''' </summary>
    Private Sub CargaGrupos()

        ' GRUPOS DE USUARIOS
        txtGrupo.Items.Clear()

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT * FROM SEGURIDAD_GRUPOS", cn)
                Dim dataReader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                Do While dataReader.Read()
                    txtGrupo.Items.Add(dataReader("grupo").ToString)
                Loop
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Fills the group list used for permission editing. txtGruposPermisos_SelectedIndexChanged
    ''' enables the permission box only while an item here is selected.
    ''' </summary>
    Private Sub CargaGruposPermisos()

        ' GRUPOS DE PERMISOS
        txtGrupos.Items.Clear()

        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT * FROM SEGURIDAD_GRUPOS", cn)
                Dim dataReader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                Do While dataReader.Read()
                    txtGrupos.Items.Add(dataReader("grupo").ToString)
                Loop
            End Using

        End Using

    End Sub

    ' *************************** USUARIOS ***********************************
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoUsuario.Click
        ' Keeps the current user text so it can be put back after the dialog closes.
        Dim vUSuario As String
        vUSuario = txtUsuario.Text

        Dim fFORM As New frmABMUsuariosNuevo
        fFORM.ShowDialog()
        ' Nothing is written unless the dialog reports it was not cancelled. The entered values
        ' are read from the dialog's own controls, so the dialog must not be disposed before this
        ' point.
        If Not fFORM.cancelado Then

            ' INSERTO EL REGISTRO
            Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                Cn.Open()

                Dim sqlTrans As SqlClient.SqlTransaction

                sqlTrans = Cn.BeginTransaction()

                ' The password is passed through EncriptaPassword before storage. The final False
                ' argument is the same value passed when new groups are created. The
                ' SELECT_..._PROTEGIDO checks read a flag by the same name.
                oSEGURIDAD_USUARIOS.INSERT_SEGURIDAD_USUARIOS(sqlTrans, fFORM.txtUsuario.Text, _
                                                         EncriptaPassword(fFORM.txtPassord.Text), fFORM.txtNombre.Text, False)

                ' If the insert throws, Commit is never reached and disposing the connection rolls
                ' the open transaction back. No Try wraps this call, so the exception leaves the
                ' handler.
                sqlTrans.Commit()
            End Using

            ' The new name is added to the combo directly rather than reloading the whole user
            ' table.
            txtUsuario.Items.Add(fFORM.txtUsuario.Text)
            txtUsuario.Text = fFORM.txtUsuario.Text

            MessageBox.Show("El registro ha sido insertado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
        fFORM.Dispose()
        fFORM = Nothing
        ' This puts back the text saved before the dialog, so it replaces the value set from the
        ' new user a few lines earlier.
        txtUsuario.Text = vUSuario
    End Sub

    ''' <summary>
    ''' Deletes the selected user. The steps run in order: a user must be chosen, protected users
    ''' are refused, and the user must confirm before anything is written.
    ''' </summary>
    Private Sub cmdBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBorrarUsuaro.Click

        If txtUsuario.Text = "" Then
            MessageBox.Show("Seleccione un Usuario.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' PROTEGIDO
        If oSEGURIDAD_USUARIOS.SELECT_SEGURIDAD_USUARIOS_PROTEGIDO(txtUsuario.Text) Then
            MessageBox.Show("No puede realizar esta operación sobre un uusario protegido.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Button2 (No) is the default, so pressing Enter cancels the delete.
        If MessageBox.Show("Éstá seguro que desea borrar el Usuario?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cn.Open()

            Dim sqlTrans As SqlClient.SqlTransaction

            sqlTrans = Cn.BeginTransaction()

            ' Only the user row is deleted here. The code does not show whether group links are
            ' removed as well.
            oSEGURIDAD_USUARIOS.DELETE_SEGURIDAD_USUARIOS(sqlTrans, txtUsuario.Text)

            sqlTrans.Commit()
        End Using

        ' Reloads from the database so the deleted name disappears, then clears the selection so
        ' no stale user stays selected.
        CargaUsuarios()
        txtUsuario.SelectedIndex = -1

        MessageBox.Show("El registro ha sido Borrado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Changes the selected user's password to the dialog's txtPassword1 value, passed through
    ''' EncriptaPassword.
    ''' </summary>
    Private Sub cmdCambiarPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCambiarPassword.Click

        If txtUsuario.Text = "" Then
            MessageBox.Show("Seleccione un Usuario.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim fFORM As New frmABMUsuariosCambiarPassword
        fFORM.ShowDialog()
        If Not fFORM.cancelado Then
            ' Database errors are caught and shown, so a failure leaves the form open and the
            ' password unchanged because the transaction is not committed.
            Try
                Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                    Cn.Open()

                    Dim sqlTrans As SqlClient.SqlTransaction

                    sqlTrans = Cn.BeginTransaction()

                    oSEGURIDAD_USUARIOS.UPDATE_PASSWORD(sqlTrans, txtUsuario.Text, _
                                                             EncriptaPassword(fFORM.txtPassword1.Text))

                    sqlTrans.Commit()
                End Using

                MessageBox.Show("La contraseña ha sido cambiada.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                MessageBox.Show(ex.Message, "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        fFORM.Dispose()
        fFORM = Nothing

    End Sub

    ''' <summary>
    ''' Moves the groups between the linked and unlinked lists for the newly selected user.
    ''' </summary>
    Private Sub txtUsuario_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUsuario.SelectedIndexChanged
        CargaListBoxGrupos()

    End Sub

    ' *************************** GRUPOS ***********************************
    Private Sub cmdNuevoGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoGrupo.Click

        Dim vUSuario As String
        vUSuario = txtUsuario.Text

        ' Opens the dialog that collects the group name and comments.
        Dim fFORM As New frmABMUsuariosNuevoGrupo
        fFORM.ShowDialog()
        If Not fFORM.cancelado Then
            Try
                ' INSERTO EL REGISTRO
                Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                    Cn.Open()

                    Dim sqlTrans As SqlClient.SqlTransaction

                    sqlTrans = Cn.BeginTransaction()

                    ' New groups are created with the same False flag that
                    ' SELECT_SEGURIDAD_GRUPOS_PROTEGIDO reads. The comments come from the dialog.
                    oSEGURIDAD_GRUPOS.INSERT_SEGURIDAD_GRUPOS(sqlTrans, fFORM.txtGrupo.Text, False, fFORM.txtComentarios.Text)

                    sqlTrans.Commit()
                End Using

                ' All three group views are reloaded because each one was filled separately from
                ' SEGURIDAD_GRUPOS.
                CargaGrupos()
                CargaGruposPermisos()
                CargaListBoxGrupos()

                MessageBox.Show("El registro ha sido insertado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                MessageBox.Show(ex.Message, "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
        fFORM.Dispose()
        fFORM = Nothing
        ' Puts back the user text saved before the dialog, so the linked and unlinked lists keep
        ' referring to the same user.
        txtUsuario.Text = vUSuario


    End Sub

    ''' <summary>
    ''' Deletes a group only if a group is chosen, it is not protected, no user is linked to it, and
    ''' the user confirms. Each check exits before any write.
    ''' </summary>
    Private Sub cmdBorrarGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBorrarGrupo.Click

        If txtGrupo.Text = "" Then
            MessageBox.Show("Seleccione un grupo.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' PROTEGIDO
        If oSEGURIDAD_GRUPOS.SELECT_SEGURIDAD_GRUPOS_PROTEGIDO(txtGrupo.Text) Then
            MessageBox.Show("No puede relizar esta operación sobre un grupo protegido.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' COMPROBAR GRUPO SIN USUARIOS
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()
            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT COUNT(*) FROM SEGURIDAD_USUARIOS_GRUPOS WHERE GRUPO = @GRUPO", cn)
                cmd.Parameters.AddWithValue("@GRUPO", txtGrupo.Text)
                ' ExecuteScalar returns the COUNT(*) value. Any value above zero blocks the
                ' delete. The Exit Sub inside Using still disposes the command and the connection.
                If CInt(cmd.ExecuteScalar) > 0 Then
                    MessageBox.Show("No puede borrar el grupo porque hay usuarios vinculados.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            End Using

        End Using

        If MessageBox.Show("Está seguro que desea borrar el grupo?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cn.Open()

            Dim sqlTrans As SqlClient.SqlTransaction

            sqlTrans = Cn.BeginTransaction()

            oSEGURIDAD_GRUPOS.DELETE_SEGURIDAD_GRUPOS(sqlTrans, txtGrupo.Text)

            sqlTrans.Commit()
        End Using

        ' The comment box is cleared because the group it described no longer exists.
        txtComentariosGrupos.Text = ""
        CargaGrupos()
        CargaGruposPermisos()
        CargaListBoxGrupos()

        MessageBox.Show("El registro ha sido Borrado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Links the selected user to the group selected in the unlinked list. Both a user and a group
    ''' must be selected, otherwise nothing happens.
    ''' </summary>
    Private Sub cmdVincularGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVincularGrupoUsuarios.Click

        If txtUsuario.Text = "" Then Exit Sub
        If txtGrupoUsuarios1.SelectedItem Is Nothing Then Exit Sub

        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cn.Open()

            Dim sqlTrans As SqlClient.SqlTransaction
            sqlTrans = Cn.BeginTransaction()

            ' ListBox.Text returns the selected item's text, so this is the group checked on the
            ' line above.
            oSEGURIDAD_USUARIOS_GRUPOS.INSERT(sqlTrans, txtUsuario.Text, txtGrupoUsuarios1.Text)

            sqlTrans.Commit()

        End Using

        ' Reloading moves the newly linked group into txtGrupoUsuarios2.
        CargaListBoxGrupos()

    End Sub

    ' *************************** PERMISOS ***********************************
    Private Sub txtMenuPermisos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMenu.SelectedIndexChanged

        ' Modules are shown for the chosen system and menu only.
        txtModulos.Items.Clear()

        ' Abro la conexion
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cn.Open()

            ' **************** COMBO MODULOS ****************
            Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT * FROM SEGURIDAD_MODULOS WHERE SISTEMA = @SISTEMA AND MENU = @MENU ORDER BY MODULO", cn)

                cmd.Parameters.AddWithValue("@SISTEMA", txtSistema.Text)
                cmd.Parameters.AddWithValue("@MENU", txtMenu.Text)

                Dim dataReader As SqlClient.SqlDataReader = cmd.ExecuteReader()

                Do While dataReader.Read()
                    txtModulos.Items.Add(dataReader("modulo").ToString)
                Loop

            End Using

        End Using

        ' Selecting the first module fires txtModulosPermisos_SelectedIndexChanged, which loads
        ' the checkboxes for it. With no modules, no selection is made and the boxes keep their
        ' earlier state.
        If txtModulos.Items.Count > 0 Then
            txtModulos.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Loads one module's permission view. The module's flags decide which of the five checkboxes
    ''' are visible. The selected group's stored permissions decide whether each box is checked.
    ''' </summary>
    Private Sub txtModulosPermisos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModulos.SelectedIndexChanged

        chkIngreso.Visible = oSEGURIDAD_MODULOS.SELECT_SEGURIDAD_MODULOS_INGRESO(txtSistema.Text, txtMenu.Text, txtModulos.Text)

        chkAgregar.Visible = oSEGURIDAD_MODULOS.SELECT_SEGURIDAD_MODULOS_AGREGAR(txtSistema.Text, txtMenu.Text, txtModulos.Text)

        chkModificar.Visible = oSEGURIDAD_MODULOS.SELECT_SEGURIDAD_MODULOS_MODIFICAR(txtSistema.Text, txtMenu.Text, txtModulos.Text)

        chkBorrar.Visible = oSEGURIDAD_MODULOS.SELECT_SEGURIDAD_MODULOS_BORRAR(txtSistema.Text, txtMenu.Text, txtModulos.Text)

        chkImprimir.Visible = oSEGURIDAD_MODULOS.SELECT_SEGURIDAD_MODULOS_IMPRIMIR(txtSistema.Text, txtMenu.Text, txtModulos.Text)

        ' Turns off writes so that setting Checked below, which raises CheckedChanged, only shows
        ' stored values and does not save them back.
        bActualizar = False

        chkIngreso.Checked = oSEGURIDAD_PERMISOS.INGRESO(txtGrupos.Text, _
                                                         txtSistema.Text, txtMenu.Text, txtModulos.Text)

        chkAgregar.Checked = oSEGURIDAD_PERMISOS.AGREGAR(txtGrupos.Text, _
                                                         txtSistema.Text, txtMenu.Text, txtModulos.Text)

        chkModificar.Checked = oSEGURIDAD_PERMISOS.MODIFICAR(txtGrupos.Text, _
                                                         txtSistema.Text, txtMenu.Text, txtModulos.Text)

        chkBorrar.Checked = oSEGURIDAD_PERMISOS.BORRAR(txtGrupos.Text, _
                                                       txtSistema.Text, txtMenu.Text, txtModulos.Text)

        chkImprimir.Checked = oSEGURIDAD_PERMISOS.IMPRIMIR(txtGrupos.Text, _
                                                       txtSistema.Text, txtMenu.Text, txtModulos.Text)

        ' From here on, any change to a checkbox is a user edit and is saved at once.
        bActualizar = True

    End Sub

    ''' <summary>
    ''' Saves the permission row for the current group, system, menu and module whenever Ingreso
    ''' changes. The other four permission handlers follow the same steps.
    ''' </summary>
    Private Sub chkIngreso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIngreso.CheckedChanged

        ' Skips the save while values are being loaded from the database or reset in code.
        If Not bActualizar Then Exit Sub

        ' PROTEGIDO
        If chkIngreso.Checked = False And oSEGURIDAD_GRUPOS.SELECT_SEGURIDAD_GRUPOS_PROTEGIDO(txtGrupos.Text) Then
            MessageBox.Show("No puede realizar esta operación sobre un grupo protegido.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            chkIngreso.Checked = True
            Exit Sub
        End If


        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cn.Open()

            Dim sqlTrans As SqlClient.SqlTransaction
            sqlTrans = Cn.BeginTransaction()

            ' The four-argument INSERT overload is used only as a test here. True leads to an
            ' UPDATE and False leads to the transactional INSERT. Either way, all five checkbox
            ' states are written together, not just the one that changed.
            If oSEGURIDAD_PERMISOS.INSERT(txtGrupos.Text, _
                                          txtSistema.Text, txtMenu.Text, txtModulos.Text) Then

                oSEGURIDAD_PERMISOS.UPDATE(sqlTrans, txtGrupos.Text, _
                                           txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                           chkIngreso.Checked, _
                                           chkAgregar.Checked, _
                                           chkModificar.Checked, _
                                           chkBorrar.Checked, _
                                           chkImprimir.Checked)

            Else

                oSEGURIDAD_PERMISOS.INSERT(sqlTrans, txtGrupos.Text, _
                                           txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                           chkIngreso.Checked, _
                                           chkAgregar.Checked, _
                                           chkModificar.Checked, _
                                           chkBorrar.Checked, _
                                           chkImprimir.Checked)

            End If

            ' One transaction covers the single UPDATE or INSERT. If that call throws, there is no
            ' commit and disposing the connection rolls it back.
            sqlTrans.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' Same save steps as chkIngreso_CheckedChanged, triggered by the Agregar box.
    ''' </summary>
    Private Sub chkAgregar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAgregar.CheckedChanged

        If Not bActualizar Then Exit Sub

        ' PROTEGIDO
        If chkAgregar.Checked = False And oSEGURIDAD_GRUPOS.SELECT_SEGURIDAD_GRUPOS_PROTEGIDO(txtGrupos.Text) Then
            MessageBox.Show("No puede realizar esta operación sobre un grupo protegido.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            chkAgregar.Checked = True
            Exit Sub
        End If

        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cn.Open()

            Dim sqlTrans As SqlClient.SqlTransaction
            sqlTrans = Cn.BeginTransaction()

            If oSEGURIDAD_PERMISOS.INSERT(txtGrupos.Text, _
                                          txtSistema.Text, txtMenu.Text, txtModulos.Text) Then
                oSEGURIDAD_PERMISOS.UPDATE(sqlTrans, txtGrupos.Text, _
                                           txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                           chkIngreso.Checked, _
                                           chkAgregar.Checked, _
                                           chkModificar.Checked, _
                                           chkBorrar.Checked, _
                                           chkImprimir.Checked)
            Else
                oSEGURIDAD_PERMISOS.INSERT(sqlTrans, txtGrupos.Text, _
                                                          txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                                          chkIngreso.Checked, _
                                                          chkAgregar.Checked, _
                                                          chkModificar.Checked, _
                                                          chkBorrar.Checked, _
                                                          chkImprimir.Checked)
            End If

            sqlTrans.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Same save steps as chkIngreso_CheckedChanged, triggered by the Modificar box.
    ''' </summary>
    Private Sub chkModificar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkModificar.CheckedChanged

        If Not bActualizar Then Exit Sub

        ' PROTEGIDO
        If chkModificar.Checked = False And oSEGURIDAD_GRUPOS.SELECT_SEGURIDAD_GRUPOS_PROTEGIDO(txtGrupos.Text) Then
            MessageBox.Show("No puede realizar esta operación sobre un grupo protegido.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            chkModificar.Checked = True
            Exit Sub
        End If


        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cn.Open()

            Dim sqlTrans As SqlClient.SqlTransaction
            sqlTrans = Cn.BeginTransaction()

            If oSEGURIDAD_PERMISOS.INSERT(txtGrupos.Text, _
                                          txtSistema.Text, txtMenu.Text, txtModulos.Text) Then
                oSEGURIDAD_PERMISOS.UPDATE(sqlTrans, txtGrupos.Text, _
                                           txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                           chkIngreso.Checked, _
                                           chkAgregar.Checked, _
                                           chkModificar.Checked, _
                                           chkBorrar.Checked, _
                                           chkImprimir.Checked)
            Else
                oSEGURIDAD_PERMISOS.INSERT(sqlTrans, txtGrupos.Text, _
                                                          txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                                          chkIngreso.Checked, _
                                                          chkAgregar.Checked, _
                                                          chkModificar.Checked, _
                                                          chkBorrar.Checked, _
                                                          chkImprimir.Checked)
            End If

            sqlTrans.Commit()


        End Using

    End Sub

    ''' <summary>
    ''' Same save steps as chkIngreso_CheckedChanged, triggered by the Imprimir box.
    ''' </summary>
    Private Sub chkImprimir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImprimir.CheckedChanged

        If Not bActualizar Then Exit Sub

        ' PROTEGIDO
        If chkImprimir.Checked = False And oSEGURIDAD_GRUPOS.SELECT_SEGURIDAD_GRUPOS_PROTEGIDO(txtGrupos.Text) Then
            MessageBox.Show("No puede realizar esta operación sobre un grupo protegido.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            chkImprimir.Checked = True
            Exit Sub
        End If


        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cn.Open()

            Dim sqlTrans As SqlClient.SqlTransaction
            sqlTrans = Cn.BeginTransaction()

            If oSEGURIDAD_PERMISOS.INSERT(txtGrupos.Text, _
                                          txtSistema.Text, txtMenu.Text, txtModulos.Text) Then
                oSEGURIDAD_PERMISOS.UPDATE(sqlTrans, txtGrupos.Text, _
                                           txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                           chkIngreso.Checked, _
                                           chkAgregar.Checked, _
                                           chkModificar.Checked, _
                                           chkBorrar.Checked, _
                                           chkImprimir.Checked)
            Else
                oSEGURIDAD_PERMISOS.INSERT(sqlTrans, txtGrupos.Text, _
                                                          txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                                          chkIngreso.Checked, _
                                                          chkAgregar.Checked, _
                                                          chkModificar.Checked, _
                                                          chkBorrar.Checked, _
                                                          chkImprimir.Checked)
            End If

            sqlTrans.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' Permissions can be edited only while a permission group is selected. With none selected, the
    ''' boxes are cleared with writes turned off so no row is changed.
    ''' </summary>
    Private Sub txtGruposPermisos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGrupos.SelectedIndexChanged

        If txtGrupos.SelectedItems.Count > 0 Then
            GroupBoxPermisos.Enabled = True
        Else
            GroupBoxPermisos.Enabled = False
            ' This stays False only until the handler called below finishes, because that handler
            ' sets it back to True.
            bActualizar = False
            chkIngreso.Checked = False
            chkAgregar.Checked = False
            chkModificar.Checked = False
            chkBorrar.Checked = False
            chkImprimir.Checked = False
        End If

        ' Reloads checkbox visibility and values for the current module using the newly selected
        ' group.
        txtModulosPermisos_SelectedIndexChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Unlinks the user from the group selected in the linked list. Protected users are refused
    ''' here, although linking has no such check.
    ''' </summary>
    Private Sub cmdDesvincularGrupoUsuarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDesvincularGrupoUsuarios.Click

        If txtUsuario.Text = "" Then Exit Sub
        If txtGrupoUsuarios2.SelectedItem Is Nothing Then Exit Sub

        ' PROTEGIDO
        If oSEGURIDAD_USUARIOS.SELECT_SEGURIDAD_USUARIOS_PROTEGIDO(txtUsuario.Text) Then
            MessageBox.Show("No puede realizar esta operación sobre un usuario protegido.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cn.Open()

            Dim sqlTrans As SqlClient.SqlTransaction
            sqlTrans = Cn.BeginTransaction()

            ' As with linking, ListBox.Text gives the selected group name.
            oSEGURIDAD_USUARIOS_GRUPOS.DELETE(sqlTrans, txtUsuario.Text, txtGrupoUsuarios2.Text)

            sqlTrans.Commit()

        End Using

        CargaListBoxGrupos()

    End Sub

    ''' <summary>
    ''' Shows the stored comments of the selected group, or an empty box when nothing is selected.
    ''' </summary>
    Private Sub txtGrupo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGrupo.SelectedIndexChanged
        txtComentariosGrupos.Text = ""

        If Not txtGrupo.Text = "" Then
            txtComentariosGrupos.Text = oSEGURIDAD_GRUPOS.SELECT_SEGURIDAD_GRUPOS_COMENTARIOS(txtGrupo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same save steps as chkIngreso_CheckedChanged, triggered by the Borrar box.
    ''' </summary>
    Private Sub chkBorrar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBorrar.CheckedChanged
        If Not bActualizar Then Exit Sub

        ' PROTEGIDO
        If chkBorrar.Checked = False And oSEGURIDAD_GRUPOS.SELECT_SEGURIDAD_GRUPOS_PROTEGIDO(txtGrupos.Text) Then
            MessageBox.Show("No puede realizar esta operación sobre un grupo protegido.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            chkBorrar.Checked = True
            Exit Sub
        End If

        Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            Cn.Open()

            Dim sqlTrans As SqlClient.SqlTransaction
            sqlTrans = Cn.BeginTransaction()

            If oSEGURIDAD_PERMISOS.INSERT(txtGrupos.Text, _
                                          txtSistema.Text, txtMenu.Text, txtModulos.Text) Then
                oSEGURIDAD_PERMISOS.UPDATE(sqlTrans, txtGrupos.Text, _
                                           txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                           chkIngreso.Checked, _
                                           chkAgregar.Checked, _
                                           chkModificar.Checked, _
                                           chkBorrar.Checked, _
                                           chkImprimir.Checked)
            Else
                oSEGURIDAD_PERMISOS.INSERT(sqlTrans, txtGrupos.Text, _
                                                          txtSistema.Text, txtMenu.Text, txtModulos.Text, _
                                                          chkIngreso.Checked, _
                                                          chkAgregar.Checked, _
                                                          chkModificar.Checked, _
                                                          chkBorrar.Checked, _
                                                          chkImprimir.Checked)
            End If

            sqlTrans.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' Each system has its own fixed menu list. Any other text leaves txtMenu's items as they were
    ''' but still clears the selection and the modules.
    ''' </summary>
    Private Sub txtSistema_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSistema.SelectedIndexChanged

        If Not txtSistema.Text = "" Then
            Select Case txtSistema.Text

                Case "GESTION"
                    txtMenu.Items.Clear()
                    txtMenu.Items.Add("ARCHIVOS")
                    txtMenu.Items.Add("MOVIMIENTOS")
                    txtMenu.Items.Add("LISTADOS")
                    txtMenu.Items.Add("HERRAMIENTAS")
                    txtMenu.Items.Add("SEGURIDAD")

                Case "BASCULA"
                    txtMenu.Items.Clear()
                    txtMenu.Items.Add("MOVIMIENTOS")
                    txtMenu.Items.Add("LISTADOS")

            End Select

            ' Clearing the menu selection and the modules means a module from the old system can
            ' never be paired with the new system's menus.
            txtMenu.SelectedIndex = -1
            txtModulos.Items.Clear()

        End If
    End Sub

    ''' <summary>
    ''' Copies permissions from a template group, chosen in a dialog, onto the group selected in
    ''' txtGrupos. The copy is scoped by the current system, menu and module text. A menu must be
    ''' chosen, a target group must be selected, the target must not be SUPERVISORES, and the target
    ''' and template must differ.
    ''' </summary>
    Private Sub cmdCopiarDeGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopiarDeGrupo.Click

        If txtMenu.Text = "" Then
            MessageBox.Show("Seleccione el menú.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMenu.Focus()
            Exit Sub
        End If

        If txtGrupos.Text = "" Then
            MessageBox.Show("Seleccione el grupo que desea auto completar.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The SUPERVISORES group is blocked by its literal name, separately from the protected
        ' flag used elsewhere.
        If txtGrupos.Text = "SUPERVISORES" Then
            MessageBox.Show("Esta acción no está permitida sobre el gurpo SUPERVISORES.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim oFORM As New frmABMUsuariosCopiarPermisos
        oFORM.ShowDialog()
        If Not oFORM.CANCELADO Then

            If txtGrupos.Text = oFORM.txtGrupos.Text Then
                MessageBox.Show("El grupo autocompletar y el grupo plantilla debe ser distintos.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' This early exit disposes the dialog itself, because the Dispose at the end of
                ' the method is skipped.
                oFORM.Dispose()
                Exit Sub
            End If

            Using Cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                Cn.Open()

                Dim sqlTrans As SqlClient.SqlTransaction
                sqlTrans = Cn.BeginTransaction()

                ' The template group comes first and the target group second. The copy runs inside
                ' the transaction committed below.
                oSEGURIDAD_PERMISOS.COPIAR_GRUPO(sqlTrans, oFORM.txtGrupos.Text, txtGrupos.Text, txtSistema.Text, txtMenu.Text, txtModulos.Text)

                sqlTrans.Commit()

            End Using
        End If
        oFORM.Dispose()
        oFORM = Nothing
    End Sub

    ''' <summary>
    ''' Each assignment that changes a box raises its CheckedChanged handler. With writes enabled,
    ''' that saves the permission row up to five times, once per box that changed.
    ''' </summary>
    Private Sub cmdTodo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTodo.Click
        chkIngreso.Checked = True
        chkAgregar.Checked = True
        chkModificar.Checked = True
        chkBorrar.Checked = True
        chkImprimir.Checked = True
    End Sub

    ''' <summary>
    ''' Each box that goes from checked to unchecked raises its own handler and save. On a protected
    ''' group, each one shows the error and is set back to checked.
    ''' </summary>
    Private Sub cmdNinguno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNinguno.Click
        chkIngreso.Checked = False
        chkAgregar.Checked = False
        chkModificar.Checked = False
        chkBorrar.Checked = False
        chkImprimir.Checked = False
    End Sub
End Class
