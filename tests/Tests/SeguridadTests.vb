Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports AlnoNor
Imports TelvoRo
Imports Xunit
Imports Sylania_Encripta_Lib.Module1
Imports Tests.Dialogos

''' <summary>
''' AlnoNor's security on the security tables: the login (oSeguridad.Login), the forced password
''' change, the user administration form frmABMUsuarios and the permission checks of oSeguridad.
''' Dialogs are answered by Dialogos; frmABMUsuarios is shown and driven through its controls.
''' </summary>
Public Class SeguridadTests

   ''' <summary>A new database with the security tables (seeded with SUPERVISOR and SUPERVISORES) and the user OPERADOR_A.</summary>
   Private Shared Sub BaseSeguridad(nombre As String)
      ' The first SUPERVISOR password, as the installer gives it.
      If Environment.GetEnvironmentVariable("FENIX_SUPERVISOR_PASSWORD") Is Nothing Then Environment.SetEnvironmentVariable("FENIX_SUPERVISOR_PASSWORD", "Instalador.1")
      ' The security tables are created in the new database before the user row below is written
      ' into them.
      BaseDatos.Nueva(nombre)
      BaseDatos.EnTransaccion(Sub(trs)
                                 oSEGURIDAD_USUARIOS.CREATE(trs)
                                 oSEGURIDAD_GRUPOS.CREATE(trs)
                                 oSEGURIDAD_USUARIOS_GRUPOS.CREATE(trs)
                                 oSEGURIDAD_PERMISOS.CREATE(trs)
                                 oSEGURIDAD_MODULOS.CREATE(trs)
                                 ' GT_META_DATOS holds SEGURIDAD_PASSWORD_OBLIGATORIO, which a
                                 ' later test switches on directly.
                                 oGT_META_DATOS.CREATE(trs, 1)
                                 ' The password is stored through EncriptaPassword, while the
                                 ' dialogs below type it in plain text.
                                 oSEGURIDAD_USUARIOS.INSERT_SEGURIDAD_USUARIOS(trs, "OPERADOR_A", EncriptaPassword("a"), "Operador A", False)
                              End Sub)
   End Sub

   ''' <summary>
   ''' SOPORTE, added with its last flag True, must not appear among the login choices, and
   ''' SUPERVISOR gets in with its password.
   ''' </summary>
   <Fact>
   Public Sub El_login_lista_los_usuarios_menos_SOPORTE_y_deja_entrar_al_SUPERVISOR()
      BaseSeguridad("ELVEDOR_TEST_LOGIN")
      BaseDatos.EnTransaccion(Sub(trs) oSEGURIDAD_USUARIOS.INSERT_SEGURIDAD_USUARIOS(trs, "SOPORTE", "", "Soporte", True))
      Dim usuarios As New List(Of String)
      ' Dialogos runs the handler on each form shown while it is alive. Here the handler copies
      ' the user list and then accepts.
      Using d As New Dialogos(Sub(f)
                                 usuarios.AddRange(Control(Of ComboBox)(f, "txtUsuario").Items.Cast(Of String))
                                 Aceptar(f, "txtUsuario", "SUPERVISOR", "txtPassword", Fenix_Mensajes_Pantalla_GT.mensajeBox.SUPERVISOR)
                              End Sub)
         Assert.True(oSeguridad.Login())
      End Using
      ' The list is sorted before comparing, so only which users are listed matters, not their
      ' order in the combo.
      Assert.Equal({"OPERADOR_A", "SUPERVISOR"}, usuarios.OrderBy(Function(u) u))
      ' A successful Login leaves the chosen user in mDB.USUARIO.
      Assert.Equal("SUPERVISOR", mDB.USUARIO)
   End Sub

   <Fact>
   Public Sub El_login_rechaza_una_contrasenia_equivocada_pide_de_nuevo_y_Cancelar_devuelve_False()
      BaseSeguridad("ELVEDOR_TEST_LOGIN2")
      Dim intentos = 0
      Using d As New Dialogos(Sub(f)
                                 intentos += 1
                                 ' On the first showing, OPERADOR_A with "b" instead of "a" is
                                 ' refused. On the second, Cancelar ends the loop.
                                 If intentos = 1 Then Aceptar(f, "txtUsuario", "OPERADOR_A", "txtPassword", "b") Else Pulsar(f, "cmdCancelar")
                              End Sub)
         Assert.False(oSeguridad.Login())
         ' Mensajes lists, in order, the texts of the messages raised while d was alive. The
         ' refusal is the only one here.
         Assert.Equal({"Nombre de usuario y/o contraseña no válidos."}, d.Mensajes)
      End Using
      ' Two showings prove that the login form is offered again after a refusal, instead of Login
      ' returning False at once.
      Assert.Equal(2, intentos)
   End Sub

   ''' <summary>
   ''' A user without a password, with the policy on, is made to give one: the change dialog
   ''' refuses an empty one and stays open, then stores the one given.
   ''' </summary>
   <Fact>
   Public Sub Sin_contrasenia_obligatoria_el_login_rechaza_una_vacia_y_hace_grabar_una_nueva()
      BaseSeguridad("ELVEDOR_TEST_LOGIN3")
      BaseDatos.EnTransaccion(Sub(trs)
                                 oSEGURIDAD_USUARIOS.UPDATE_PASSWORD(trs, "OPERADOR_A", EncriptaPassword(""))
                                 ' The policy flag is switched on with a direct update of
                                 ' GT_META_DATOS inside the same transaction.
                                 Using cmd As New SqlCommand("UPDATE GT_META_DATOS SET SEGURIDAD_PASSWORD_OBLIGATORIO = 1", trs.Connection, trs)
                                    cmd.ExecuteNonQuery()
                                 End Using
                              End Sub)
      Dim abierto = False
      Using d As New Dialogos(Sub(f)
                                 ' Any other form reaching this handler is the password change
                                 ' dialog.
                                 If TypeOf f Is frmLogin Then
                                    Aceptar(f, "txtUsuario", "OPERADOR_A", "txtPassword", "")
                                 Else
                                    ' The refusal's message is answered once this answer is over.
                                    f.BeginInvoke(Sub()
                                                     Aceptar(f, "txtPassword1", "")
                                                     ' This is read between the two answers: True means
                                                     ' the empty password did not close the dialog.
                                                     abierto = f.Visible
                                                     Aceptar(f, "txtPassword1", "nueva")
                                                  End Sub)
                                 End If
                              End Sub)
         Assert.True(oSeguridad.Login())
         ' The messages come in this order: the policy notice on login, the refusal of the empty
         ' password, then the confirmation for "nueva".
         Assert.Equal({"La política de seguridad ha sido modificada y todo usuario debe contar con una contraseña." & vbCrLf & vbCrLf & "Seguidamente se le solicitará ingresar contraseña.",
                       "Ingrese la nueva contraseña.", "La contraseña ha sido cambiada."}, d.Mensajes)
      End Using
      Assert.True(abierto)
      ' The new password is checked against what was stored, not only against the dialog's
      ' message.
      Assert.True(SeguridadSQLServerModule1.UsuarioValido("OPERADOR_A", "nueva"))
   End Sub

   <Fact>
   Public Sub ABM_de_usuarios_alta_contrasenia_grupos_y_baja()
      BaseSeguridad("ELVEDOR_TEST_ABM_USUARIOS")
      Using d As New Dialogos(Sub(f)
                                 ' The new-user dialog gets login, password and full name, and the
                                 ' change-password dialog gets "c". The controls are named as the
                                 ' forms name them.
                                 If TypeOf f Is frmABMUsuariosNuevo Then Aceptar(f, "txtUsuario", "OPERADOR_B", "txtPassord", "b", "txtNombre", "Operador B")
                                 If TypeOf f Is frmABMUsuariosCambiarPassword Then Aceptar(f, "txtPassword1", "c")
                              End Sub), frm As New frmABMUsuarios
         frm.Show()
         Pulsar(frm, "cmdNuevoUsuario")
         ' Selecting OPERADOR_B in the form's combo is what makes the change of password and the
         ' later actions apply to that user.
         Control(Of ComboBox)(frm, "txtUsuario").SelectedItem = "OPERADOR_B"
         Pulsar(frm, "cmdCambiarPassword")
         Assert.True(SeguridadSQLServerModule1.UsuarioValido("OPERADOR_B", "c"))

         ' Linking acts on the selection in txtGrupoUsuarios1 and unlinking on the one in
         ' txtGrupoUsuarios2. Each result is checked straight in the link table.
         Control(Of ListBox)(frm, "txtGrupoUsuarios1").SelectedItem = "SUPERVISORES"
         Pulsar(frm, "cmdVincularGrupoUsuarios")
         Assert.True(oSEGURIDAD_USUARIOS_GRUPOS.EXISTE("OPERADOR_B", "SUPERVISORES"))
         Control(Of ListBox)(frm, "txtGrupoUsuarios2").SelectedItem = "SUPERVISORES"
         Pulsar(frm, "cmdDesvincularGrupoUsuarios")
         Assert.False(oSEGURIDAD_USUARIOS_GRUPOS.EXISTE("OPERADOR_B", "SUPERVISORES"))

         ' OPERADOR_B is still selected, so this press removes it.
         Pulsar(frm, "cmdBorrarUsuaro")
         Assert.False(oSEGURIDAD_USUARIOS.EXISTE_SEGURIDAD_USUARIOS("OPERADOR_B"))
         Control(Of ComboBox)(frm, "txtUsuario").SelectedItem = "SUPERVISOR"
         ' SUPERVISOR is protected: the delete is refused with a message and the user remains.
         Pulsar(frm, "cmdBorrarUsuaro")
         Assert.True(oSEGURIDAD_USUARIOS.EXISTE_SEGURIDAD_USUARIOS("SUPERVISOR"))
         Assert.Equal("No puede realizar esta operación sobre un uusario protegido.", d.Mensajes.Last())
      End Using
   End Sub

   <Fact>
   Public Sub ABM_de_grupos_alta_y_baja_salvo_protegido_o_con_usuarios()
      BaseSeguridad("ELVEDOR_TEST_ABM_GRUPOS")
      ' The handler fills the new-group dialog. The later delete confirmation is answered so that
      ' the delete goes ahead, as the final message shows.
      Using d As New Dialogos(Sub(f) Aceptar(f, "txtGrupo", "BALANZA", "txtComentarios", "Operadores de báscula")), frm As New frmABMUsuarios
         frm.Show()
         Pulsar(frm, "cmdNuevoGrupo")
         Assert.Equal("Operadores de báscula", oSEGURIDAD_GRUPOS.SELECT_SEGURIDAD_GRUPOS_COMENTARIOS("BALANZA"))
         Dim grupo = Control(Of ComboBox)(frm, "txtGrupo")
         grupo.SelectedItem = "SUPERVISORES"
         ' SUPERVISORES is protected, so this delete is refused.
         Pulsar(frm, "cmdBorrarGrupo")
         ' A user linked directly in the table makes BALANZA refuse deletion on the next press.
         BaseDatos.EnTransaccion(Sub(trs) oSEGURIDAD_USUARIOS_GRUPOS.INSERT(trs, "OPERADOR_A", "BALANZA"))
         grupo.SelectedItem = "BALANZA"
         Pulsar(frm, "cmdBorrarGrupo")
         BaseDatos.EnTransaccion(Sub(trs) oSEGURIDAD_USUARIOS_GRUPOS.DELETE(trs, "OPERADOR_A", "BALANZA"))
         ' BALANZA is still selected and no user is linked any more, so the form asks for
         ' confirmation and then deletes it.
         Pulsar(frm, "cmdBorrarGrupo")
         Assert.Equal({"El registro ha sido insertado.", "No puede relizar esta operación sobre un grupo protegido.", "No puede borrar el grupo porque hay usuarios vinculados.",
                       "Está seguro que desea borrar el grupo?", "El registro ha sido Borrado."}, d.Mensajes)
         ' The combo is refilled after the delete, leaving only the seeded group.
         Assert.Equal({"SUPERVISORES"}, grupo.Items.Cast(Of String))
      End Using
   End Sub

   <Fact>
   Public Sub Permisos_se_tildan_destildan_y_copian_salvo_sobre_SUPERVISORES()
      BaseSeguridad("ELVEDOR_TEST_PERMISOS")
      ' OPERADORES is added with its protected flag False, so its rights can be changed.
      BaseDatos.EnTransaccion(Sub(trs) oSEGURIDAD_GRUPOS.INSERT_SEGURIDAD_GRUPOS(trs, "OPERADORES", False, ""))
      Using d As New Dialogos(Sub(f) Aceptar(f, "txtGrupos", "SUPERVISORES")), frm As New frmABMUsuarios
         frm.Show()
         Control(Of ComboBox)(frm, "txtSistema").SelectedItem = "BASCULA"
         Control(Of ComboBox)(frm, "txtMenu").SelectedItem = "MOVIMIENTOS"
         Control(Of ListBox)(frm, "txtGrupos").SelectedItem = "OPERADORES"
         ' Choosing system, menu and group fills txtModulos. Its current text is the module whose
         ' rights the checkbox edits.
         Assert.Equal("ENTRADA DE MATERIA PRIMA", Control(Of ListBox)(frm, "txtModulos").Text)
         Dim ingreso = Control(Of CheckBox)(frm, "chkIngreso")
         ' Each tick is written at once: the permission table changes without any save step.
         ingreso.Checked = True
         Assert.True(oSEGURIDAD_PERMISOS.INGRESO("OPERADORES", "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA"))
         ingreso.Checked = False
         Assert.False(oSEGURIDAD_PERMISOS.INGRESO("OPERADORES", "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA"))

         ' The copy dialog is answered with SUPERVISORES, so OPERADORES receives that group's
         ' rights, among them BORRAR on TIQUES DE BASCULA.
         Pulsar(frm, "cmdCopiarDeGrupo")
         Assert.True(oSEGURIDAD_PERMISOS.BORRAR("OPERADORES", "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA"))

         Control(Of ListBox)(frm, "txtGrupos").SelectedItem = "SUPERVISORES"
         ' On the protected SUPERVISORES, the untick is refused with the first message and INGRESO
         ' stays True. The copy onto it is refused with the second message.
         ingreso.Checked = False
         Pulsar(frm, "cmdCopiarDeGrupo")
         Assert.True(oSEGURIDAD_PERMISOS.INGRESO("SUPERVISORES", "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA"))
         Assert.Equal({"No puede realizar esta operación sobre un grupo protegido.", "Esta acción no está permitida sobre el gurpo SUPERVISORES."}, d.Mensajes)
      End Using
   End Sub

   ''' <summary>A screen of the catalogue is taken off the menu and keeps its rights.</summary>
   <Fact>
   Public Sub Un_modulo_se_quita_del_menu_y_conserva_sus_permisos()
      BaseSeguridad("ELVEDOR_TEST_MOSTRAR_MENU")
      BaseDatos.EnTransaccion(Sub(trs) oSEGURIDAD_MODULOS.UPDATE_MOSTRAR_MENU(trs, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA", False))
      ' MOSTRAR_MENU is read raw to confirm that the stored flag changed.
      Assert.False(CBool(Tesoreria.Valor("SELECT MOSTRAR_MENU FROM SEGURIDAD_MODULOS WHERE MODULO = 'TIQUES DE BASCULA'")))
      ' The module's rights stay in place: INGRESO is still True after leaving the menu.
      Assert.True(oSEGURIDAD_MODULOS.SELECT_SEGURIDAD_MODULOS_INGRESO("BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA"))
   End Sub

   ''' <summary>
   ''' OPERADOR_A gets exactly the five flags of the one group it belongs to.
   ''' </summary>
   <Fact>
   Public Sub Los_permisos_del_usuario_salen_de_sus_grupos()
      BaseSeguridad("ELVEDOR_TEST_DERECHOS")
      BaseDatos.EnTransaccion(Sub(trs)
                                 oSEGURIDAD_GRUPOS.INSERT_SEGURIDAD_GRUPOS(trs, "OPERADORES", False, "")
                                 oSEGURIDAD_USUARIOS_GRUPOS.INSERT(trs, "OPERADOR_A", "OPERADORES")
                                 ' The five flags line up with INGRESO, AGREGAR, MODIFICAR, BORRAR
                                 ' and IMPRIMIR, the order in which the assertion below reads them
                                 ' back.
                                 oSEGURIDAD_PERMISOS.INSERT(trs, "OPERADORES", "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA", True, True, False, False, True)
                              End Sub)
      Const S = "BASCULA", M = "MOVIMIENTOS", T = "TIQUES DE BASCULA"
      Using d As New Dialogos()
         Assert.Equal({True, True, False, False, True}, {oSeguridad.INGRESO("OPERADOR_A", S, M, T), oSeguridad.AGREGAR("OPERADOR_A", S, M, T),
                      oSeguridad.MODIFICAR("OPERADOR_A", S, M, T), oSeguridad.BORRAR("OPERADOR_A", S, M, T), oSeguridad.IMPRIMIR("OPERADOR_A", S, M, T)})
         ' SUPERVISOR, seeded with the database, is allowed BORRAR here without any permission row
         ' inserted by this test.
         Assert.True(oSeguridad.BORRAR("SUPERVISOR", S, M, T))
         ' Exactly two messages are raised across these six checks. Their texts are not checked.
         Assert.Equal(2, d.Mensajes.Count)
      End Using
   End Sub

End Class
