Option Strict Off
Option Explicit On

Imports System.Collections.Concurrent
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

' Corre el código de una prueba en un único hilo de interfaz y responde los cuadros modales que el
' programa abra mientras tanto. Un solo hilo para todas las pruebas: My.Forms guarda un formulario
' por hilo, y Mono entrega los mensajes de una ventana al hilo que la creó. Un temporizador (anda
' también dentro de los bucles modales) toma el último formulario modal abierto, anota "título: texto"
' y le da la respuesta siguiente: un DialogResult, o una Action(Of Form) que lo maneja; sin más
' respuestas, lo cancela. Así ninguna prueba queda colgada en un cuadro.
Friend Module Dialogos
    Private ReadOnly trabajos As New BlockingCollection(Of Action)
    Private hilo As Thread
    Private ReadOnly formularios As New List(Of Form)     ' los que manejó Con, para liberarlos

    ' La carpeta del programa (y de las pruebas)
    Public ReadOnly carpeta As String = IO.Path.GetDirectoryName(GetType(frmMain).Assembly.Location)

    Public Function EnUI(ByVal prueba As Action, ByVal ParamArray respuestas() As Object) As List(Of String)
        If hilo Is Nothing Then
            ' Sin Application.Run: entre pruebas el hilo espera en código administrado y el dominio
            ' de las pruebas se puede descargar al final (los bucles modales bombean los mensajes)
            hilo = New Thread(Sub()
                                  For Each trabajo In trabajos.GetConsumingEnumerable()
                                      trabajo()
                                  Next
                              End Sub)
            hilo.IsBackground = True
            hilo.Start()
            ' Los formularios se cierran en su hilo antes de descargar el dominio: finalizados
            ' después, Mono falla (NullReferenceException) y la descarga vence su plazo
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() EnUI(Sub()
                                                                            For Each f In Application.OpenForms.Cast(Of Form).ToArray()
                                                                                f.Dispose()
                                                                            Next
                                                                        End Sub)
        End If
        Dim vistos As New List(Of String)
        Dim pendientes As New Queue(Of Object)(respuestas)
        Dim fallo As ExceptionDispatchInfo = Nothing
        Dim atendido As Form = Nothing
        Dim hecho As New ManualResetEvent(False)
        trabajos.Add(Sub()
                         Try
                             Using reloj As New System.Windows.Forms.Timer With {.Interval = 100}
                                 AddHandler reloj.Tick, Sub() Responder(vistos, pendientes, atendido)
                                 reloj.Start()
                                 Try
                                     prueba()
                                 Finally
                                     formularios.ForEach(Sub(f) f.Dispose())      ' no en la finalización
                                     formularios.Clear()
                                 End Try
                             End Using
                         Catch ex As Exception
                             fallo = ExceptionDispatchInfo.Capture(ex)
                         End Try
                         hecho.Set()
                     End Sub)
        hecho.WaitOne()
        If fallo IsNot Nothing Then fallo.Throw()
        Return vistos
    End Function

    Private Sub Responder(ByVal vistos As List(Of String), ByVal pendientes As Queue(Of Object), ByRef atendido As Form)
        Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing OrElse f Is atendido Then Return
        atendido = f
        Dim texto = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance) ' MessageBox de Mono
        vistos.Add(f.Text & ": " & If(texto Is Nothing, "", texto.GetValue(f)))
        Dim r As Object = If(pendientes.Count > 0, pendientes.Dequeue(), DialogResult.Cancel)
        If TypeOf r Is DialogResult Then f.DialogResult = r Else f.BeginInvoke(r, f)
    End Sub

    ' Respuesta que maneja el cuadro como un T; EnUI lo libera al terminar la prueba
    Public Function Con(Of T As Form)(ByVal accion As Action(Of T)) As Action(Of Form)
        Return Sub(f)
                   formularios.Add(f)
                   accion(f)
               End Sub
    End Function

    ' frmMain abierto (lo carga la primera prueba que lo pide): el de My.Forms, como lo abre My.Application
    Public Function Principal() As frmMain
        Dim f = Global.SyviZo.My.MyProject.Forms.frmMain
        If Not f.Visible Then f.Show()
        Return f
    End Function

    Public Sub CambiarCentral(ByVal id As Integer)
        clsPBX.setPbxID(id)
        activateMainFrame()
        frmMain.changePBX()      ' árbol, Central y programa de fábrica del modelo
    End Sub

    ' Llama a un método protegido del control (OnMouseDown, ...), como un evento de Windows
    Public Sub Evento(ByVal control As Control, ByVal metodo As String, ByVal args As EventArgs)
        control.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {args})
    End Sub

    Public Function Palabra(ByVal p As Integer) As Integer
        Return mem(2 * p) + 256 * mem(2 * p + 1)
    End Function

    Public Sub Poner(ByVal p As Integer, ByVal v As Integer)
        mem(2 * p) = v And &HFF
        mem(2 * p + 1) = v >> 8
    End Sub
End Module
