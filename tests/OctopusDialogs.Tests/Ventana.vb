Imports System.Configuration
Imports System.Reflection
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window behind the licence check (created directly, as its start-up does once the licence
''' is valid) and the modal windows its menus open, answered from a timer so that none stays open.
''' </summary>
Friend Class Ventana
    Implements IDisposable

    Public ReadOnly Principal As Octopus.Octopus

    ''' <summary>The main window as the program makes it: the default instance (My.Forms.Octopus) that its forms use.</summary>
    Public Sub New()
        Const B As BindingFlags = BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim formularios As Object = GetType(Octopus.Octopus).Assembly.GetType("Octopus.My.MyProject").GetProperty("Forms", B).GetValue(Nothing)
        Principal = CType(Miembro(formularios, "Octopus"), Octopus.Octopus)
        Principal.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicks the menu item; each window it opens (newest first) is handed to the next step, which
    ''' answers it. Windows still open when the steps are done (or the click has returned and none is
    ''' left), or after 20 seconds, are closed here. Returns how many had to be closed here.
    ''' </summary>
    Public Function Menu(ByVal nombre As String, ParamArray ByVal pasos() As Action(Of Form)) As Integer
        Return Responder(Sub() CType(Miembro(Principal, nombre), ToolStripItem).PerformClick(), pasos)
    End Function

    Public Shared Function Responder(ByVal abrir As Action, ParamArray ByVal pasos() As Action(Of Form)) As Integer
        Dim antes As New List(Of Form)(Application.OpenForms.Cast(Of Form)), hechas As New List(Of Form)
        Dim terminados As Integer = 0, cerradas As Integer = 0, fallo As Exception = Nothing
        Dim limite As Date = Now.AddSeconds(20)
        Dim nuevas = Function() Application.OpenForms.Cast(Of Form).Where(Function(f) Not antes.Contains(f)).ToList()
        Dim cerrar = Sub()
                         For Each f In nuevas()
                             f.Close()
                             cerradas += 1
                         Next
                     End Sub
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler reloj.Tick,
            Sub()
                Dim f As Form = nuevas().LastOrDefault(Function(n) Mostrada(n) AndAlso Not hechas.Contains(n))
                If Now > limite OrElse terminados >= pasos.Length Then
                    reloj.Stop()
                    cerrar()
                ElseIf f IsNot Nothing AndAlso hechas.Count < pasos.Length Then
                    Dim paso As Action(Of Form) = pasos(hechas.Count)
                    hechas.Add(f)
                    ' Run from the message queue, not inside Tick, so that the timer goes on ticking
                    ' while the step waits in a modal window it opened.
                    f.BeginInvoke(New Action(Sub()
                                                 Try
                                                     paso(f)
                                                 Catch ex As Exception
                                                     If fallo Is Nothing Then fallo = ex
                                                 End Try
                                                 terminados += 1
                                             End Sub))
                End If
            End Sub
        reloj.Start()
        Try
            abrir()
            Esperar(Function() terminados >= pasos.Length OrElse Now > limite OrElse Not nuevas().Any(Function(f) f.Visible), 25)
        Finally
            reloj.Stop()
            cerrar()
        End Try
        If fallo IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fallo).Throw()
        Return cerradas
    End Function

    ''' <summary>Shown, its Load done (Mono makes a window visible before its Load runs).</summary>
    Public Shared Function Mostrada(ByVal f As Form) As Boolean
        Dim campo As FieldInfo = GetType(Form).GetField("shown_raised", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return f.Visible AndAlso (campo Is Nothing OrElse CBool(campo.GetValue(f)))
    End Function

    ''' <summary>Sets controls by name and value: Checked (Boolean), Text (String), else Value or SelectedIndex.</summary>
    Public Shared Sub Poner(ByVal f As Form, ParamArray ByVal pares() As Object)
        For i As Integer = 0 To pares.Length - 1 Step 2
            Dim c As Object = f.Controls.Find(CStr(pares(i)), True)(0), valor As Object = pares(i + 1)
            If TypeOf valor Is Boolean Then
                c.Checked = valor
            ElseIf TypeOf valor Is String Then
                c.Text = valor
            ElseIf TypeOf c Is NumericUpDown Then
                c.Value = valor
            Else
                c.SelectedIndex = valor
            End If
        Next
    End Sub

    ''' <summary>Clicks the button of that text (without mnemonic) on the form.</summary>
    Public Shared Sub Pulsar(ByVal f As Form, ByVal texto As String)
        Todos(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = texto).PerformClick()
    End Sub

    ''' <summary>The texts of a window: its title, a message box's message (Mono's), each control's text.</summary>
    Public Shared Function Textos(ByVal f As Form) As String
        Dim mensaje As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return f.Text & vbLf & If(mensaje Is Nothing, "", mensaje.GetValue(f) & vbLf) & String.Join(vbLf, Todos(f).Select(Function(c) c.Text))
    End Function

    Public Shared Function Todos(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(h) {h}.Concat(Todos(h)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CType(Miembro(Principal, "NotifyIcon"), NotifyIcon).Visible = False
        Principal.Close()
        Principal.Dispose()
    End Sub
End Class
