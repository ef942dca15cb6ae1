Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Every form of the program builds its controls under Mono: InitializeComponent finds the
''' resources it reads and sets only what Mono's WinForms has. A constructor that stops later, for
''' want of a company or a signed-in user, is not counted here.
''' </summary>
Public Class FormulariosTests

    <Fact>
    Public Sub CadaFormularioConstruyeSusControles()
        ' The program's own connection, so that a constructor that queries gets an error, not the connection dialog.
        PruebasBd.Empresa("formularios")
        Dim fallos As New List(Of String), actual As String = ""
        Dim hilo As New Thread(
            Sub()
                Dim programa = GetType(ElreLix.frmTutoriales).Assembly
                For Each t In programa.GetTypes().Where(Function(x) GetType(Form).IsAssignableFrom(x) AndAlso Not x.IsAbstract AndAlso x.GetConstructor(Type.EmptyTypes) IsNot Nothing)
                    actual = t.Name
                    Try
                        DirectCast(Activator.CreateInstance(t), Form).Dispose()
                    Catch ex As TargetInvocationException
                        ' The first frame of the program's own code says where the constructor stopped.
                        Dim marco = New Diagnostics.StackTrace(ex.InnerException).GetFrames().FirstOrDefault(Function(m) m.GetMethod()?.DeclaringType IsNot Nothing AndAlso m.GetMethod().DeclaringType.Assembly Is programa)
                        If marco IsNot Nothing AndAlso marco.GetMethod().Name = "InitializeComponent" Then fallos.Add(t.Name & ": " & ex.InnerException.Message)
                    End Try
                Next
                For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                    f.Dispose()
                Next
            End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.IsBackground = True
        hilo.Start()
        Assert.True(hilo.Join(TimeSpan.FromMinutes(2)), "Se queda esperando en " & actual)
        Assert.Empty(fallos)
    End Sub

End Class
