Imports TelreTia.net.Library
Imports VB_Demo

''' <summary>
''' Starts the engine before the tests and stops it after them, as Main does.
''' </summary>
<SetUpFixture()> Public Class EngineFixture

    <OneTimeSetUp()> Public Sub Start()
        Engine.Start()
    End Sub

    <OneTimeTearDown()> Public Sub [Stop]()
        Engine.Stop()
    End Sub

End Class

''' <summary>
''' Each demo of 003_VBDemo run as its Tests menu runs it, against the demo site.
''' </summary>
Public Class VBDemoTests

    Private form As Form1

    ''' <summary>
    ''' The demos: Form1's methods that carry the library's Test attribute.
    ''' </summary>
    Public Shared Function Demos() As IEnumerable(Of String)
        Return GetType(Form1).GetMethods().Where(Function(m) m.IsDefined(GetType(TelreTia.net.Library.TestAttribute), True)).Select(Function(m) m.Name)
    End Function

    <OneTimeSetUp()> Public Sub CreateForm()
        form = New Form1()
    End Sub

    <OneTimeTearDown()> Public Sub DisposeForm()
        form.Dispose()
    End Sub

    <TestCaseSource(NameOf(Demos))> Public Sub DemoPasses(demo As String)
        Assert.That(form.RunTest(demo), [Is].True)
    End Sub

End Class
