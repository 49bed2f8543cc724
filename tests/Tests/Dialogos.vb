Imports System.Windows.Forms

''' <summary>
''' Test helper: answers the modal dialogs that open while a test runs. A WinForms timer, ticking in
''' the dialogs' own message loop, hands each new modal form once to the answer given; message boxes
''' are closed with Yes (or OK) and their text is kept in Mensajes.
''' </summary>
Public Class Dialogos
   Implements IDisposable

   Public ReadOnly Mensajes As New List(Of String)
   Public ReadOnly Formularios As New List(Of Form)
   Private ReadOnly reloj As New Timer With {.Interval = 100}

   Public Sub New(Optional respuesta As Action(Of Form) = Nothing)
      AddHandler reloj.Tick, Sub()
                                For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible AndAlso Not Formularios.Contains(x)).ToList()
                                   Formularios.Add(f)
                                   ' Mono's message box form keeps its text and buttons in these fields.
                                   Dim campo = Function(n As String) f.GetType().GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   If campo("msgbox_text") IsNot Nothing Then
                                      Mensajes.Add(CStr(campo("msgbox_text").GetValue(f)))
                                      f.DialogResult = If(CType(campo("msgbox_buttons").GetValue(f), MessageBoxButtons) = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK)
                                   Else
                                      respuesta(f)
                                   End If
                                Next
                             End Sub
      reloj.Start()
   End Sub

   ''' <summary>The control of that name on the form, at any depth.</summary>
   Public Shared Function Control(Of T As Control)(f As Form, nombre As String) As T
      Return CType(f.Controls.Find(nombre, True).Single(), T)
   End Function

   ''' <summary>Fills the named text boxes (or combos) of a dialog and presses its Aceptar.</summary>
   Public Shared Sub Aceptar(f As Form, ParamArray campos As String())
      For i = 0 To campos.Length - 1 Step 2
         Control(Of Control)(f, campos(i)).Text = campos(i + 1)
      Next
      Control(Of Button)(f, "cmdAceptar").PerformClick()
   End Sub

   ''' <summary>Presses the named button, bringing its tab page to the front first.</summary>
   Public Shared Sub Pulsar(f As Form, nombre As String)
      Dim boton = Control(Of Button)(f, nombre)
      Dim pagina = boton.Parent
      While pagina IsNot Nothing AndAlso Not TypeOf pagina Is TabPage
         pagina = pagina.Parent
      End While
      If pagina IsNot Nothing Then CType(pagina.Parent, TabControl).SelectedTab = CType(pagina, TabPage)
      boton.PerformClick()
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      reloj.Dispose()
   End Sub

End Class
