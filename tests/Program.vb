Imports System.Threading

''' <summary>
''' Runs every test's body on one thread, as the program runs on its own: My.Forms keeps its
''' default instances per thread, and Mono's forms get their messages on the thread that made them.
''' Each body starts the program anew, with the stand-ins that tests/run prepared.
''' </summary>
Module Program
    Private ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly Worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                For Each body In Work.GetConsumingEnumerable()
                                    body()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Sub OnUi(body As Action)
        Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        failure?.Throw()
    End Sub

    ''' <summary>Pumps the message loop until the condition holds; False if it never did.</summary>
    Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim until = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > until Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Closes what a previous test left open and starts the main window as My.Application does;
    ''' with fresh, the saved choices are wiped first, as on a first start.
    ''' </summary>
    Function StartMain(Optional fresh As Boolean = True) As FrMain
        For Each form In Application.OpenForms.Cast(Of Form).ToList
            Dim main = TryCast(form, FrMain)
            If main IsNot Nothing Then WaitFor(Function() Not main.BackgroundWorkerFTDI.IsBusy)
            form.Dispose()
        Next
        If lngHandle_terminal IsNot Nothing Then CloseDevice(lngHandle_terminal)
        lngHandle_terminal = Nothing
        MobileFormClosed = False
        If fresh Then
            For Each app In {"LiveDisplay", "Seltatro_Livescore"}
                If GetAllSettings(app, "StartUp") IsNot Nothing Then DeleteSetting(app)
            Next
        End If
        Forms.FrMain.Show()
        WaitFor(Function() Form.ActiveForm IsNot Nothing, 3)
        Return Forms.FrMain
    End Function

    Function Forms() As Live_Display.My.MyProject.MyForms
        Return Live_Display.My.MyProject.Forms
    End Function
End Module

''' <summary>The LED-sign stand-in's folder, FTDI_SIGN: plugging, unplugging and what it showed.</summary>
Module Sign
    Private ReadOnly Folder As String = Environment.GetEnvironmentVariable("FTDI_SIGN")

    Sub Plug(description As String)
        File.WriteAllText(Path.Combine(Folder, "device"), description & vbLf & "FT1234" & vbLf)
    End Sub

    Sub Unplug()
        File.Delete(Path.Combine(Folder, "device"))
        File.Delete(Path.Combine(Folder, "display.log"))
    End Sub

    ''' <summary>The pages the sign showed, one a line: option, banner flag and text (cp1253).</summary>
    Function Shown() As String()
        Dim log = Path.Combine(Folder, "display.log")
        Return If(File.Exists(log), File.ReadAllLines(log, Text.Encoding.GetEncoding(1253)), {})
    End Function
End Module

''' <summary>The feed stand-in's folder, FEED_DATA: what it serves for a URL.</summary>
Module Feed
    Sub Serve(url As String, document As String)
        Dim address As New Uri(url)
        Dim file = Path.Combine(Environment.GetEnvironmentVariable("FEED_DATA"), address.Host & address.AbsolutePath & If(address.AbsolutePath.EndsWith("/"), "index", ""))
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, document)
    End Sub
End Module
