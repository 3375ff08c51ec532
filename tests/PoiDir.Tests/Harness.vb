Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The one thread that shows every form of the tests, as a program's UI thread does.</summary>
Public Module UI
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread

    ''' <summary>
    ''' Runs the action on the UI thread. Each message box it shows is answered with the next of the
    ''' replies (the last one repeats; with none, Cancel); the texts of the boxes are returned.
    ''' </summary>
    Public Function Run(ByVal action As Action, ByVal ParamArray replies() As DialogResult) As List(Of String)
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      For Each a As Action In Work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            UiThread.IsBackground = True
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
        End If
        Dim asked As New List(Of String)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim
        Work.Add(Sub()
                     Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                     AddHandler timer.Tick, Sub() Answer(asked, replies)
                     timer.Start()
                     Try
                         action()
                         Application.DoEvents()
                     Catch ex As Exception
                         failure = ExceptionDispatchInfo.Capture(ex)
                     Finally
                         timer.Dispose()
                         done.Set()
                     End Try
                 End Sub)
        If Not done.Wait(TimeSpan.FromSeconds(90)) Then Throw New TimeoutException("the UI thread did not return")
        If failure IsNot Nothing Then failure.Throw()
        Return asked
    End Function

    Private Sub Answer(ByVal asked As List(Of String), ByVal replies() As DialogResult)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box.Modal AndAlso box.DialogResult = DialogResult.None Then
                asked.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                box.DialogResult = If(replies.Length = 0, DialogResult.Cancel, replies(Math.Min(asked.Count, replies.Length) - 1))
            End If
        Next
    End Sub

    ''' <summary>Raises a control's event through its protected On... method, as a key or a tap would.</summary>
    Public Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal e As EventArgs)
        target.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub
End Module

''' <summary>The folder that both programs read their data from: the tests' own output folder.</summary>
Public Module App
    Public ReadOnly Folder As String = Path.GetDirectoryName(GetType(PoiDir.Form1).Assembly.Location)
    Public ReadOnly Scaricati As String = Path.Combine(Folder, "PoiScaricati")
    Public ReadOnly Trash As String = Path.Combine(Folder, "Trash")
    Public ReadOnly Map As String = Path.Combine(Folder, "Map")

    ''' <summary>
    ''' Closes every form, empties the data folders and writes PoiDirList.xml from one spec a bouquet,
    ''' "Name|file|file" (bouquet 0 first; the rest are "Bouquet N" and empty), and a PoiDirCfg.txt.
    ''' </summary>
    Public Sub Reset(ByVal ParamArray bouquets() As String)
        CloseForms()
        For Each dir As String In {Scaricati, Trash, Map}
            If Directory.Exists(dir) Then Directory.Delete(dir, True)
            Directory.CreateDirectory(dir)
        Next
        For Each name As String In {"Poi.xml", "PoiDirCfg.ini"}
            File.Delete(Path.Combine(Folder, name))
        Next
        Dim xml As New Text.StringBuilder("<PoiDirList>")
        For i As Integer = 0 To 8
            Dim spec() As String = If(i < bouquets.Length, bouquets(i), "Bouquet " & i).Split("|"c)
            xml.Append("<Bouquet><Numero>" & i & "</Numero><Nome>" & spec(0) & "</Nome><Lista>")
            For Each ov2 As String In spec.Skip(1)
                xml.Append("<Ov2>" & ov2 & "</Ov2>")
            Next
            xml.Append("</Lista></Bouquet>")
        Next
        File.WriteAllText(Path.Combine(Folder, "PoiDirList.xml"), xml.Append("</PoiDirList>").ToString())
        Config()
    End Sub

    ''' <summary>Ends both programs: every form closed, PoiDirSP's default forms made anew.</summary>
    Public Sub CloseForms()
        UI.Run(Sub()
                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                       f.Dispose()
                   Next
                   PoiDirSP.My.Forms.frmMain = Nothing
                   PoiDirSP.My.Forms.frmCfg = Nothing
                   PoiDirSP.My.Forms.fmrBq = Nothing
                   PoiDirSP.My.Forms.frmDnload = Nothing
                   PoiDirSP.My.Forms.Taskman = Nothing
               End Sub)
    End Sub

    ''' <summary>Writes PoiDirCfg.txt, its lines in the order LoadData reads them.</summary>
    Public Sub Config(Optional ByVal map As String = Nothing, Optional ByVal user As String = "user",
                      Optional ByVal password As String = "secret", Optional ByVal icons As String = "NO",
                      Optional ByVal sync As String = "Automatica", Optional ByVal maxPoi As Integer = 40,
                      Optional ByVal tomTom As String = "", Optional ByVal last As Integer = 1)
        File.WriteAllLines(Path.Combine(Folder, "PoiDirCfg.txt"),
                           {If(map, App.Map), user, password, icons, sync, maxPoi.ToString(), tomTom, last.ToString()})
    End Sub

    ''' <summary>Writes small files, each holding its own path.</summary>
    Public Sub Touch(ByVal dir As String, ByVal ParamArray names() As String)
        For Each name As String In names
            IO.File.WriteAllText(Path.Combine(dir, name), Path.Combine(dir, name))
        Next
    End Sub

    ''' <summary>Writes a small file with the given modification time.</summary>
    Public Sub Touch(ByVal dir As String, ByVal name As String, ByVal written As Date)
        Touch(dir, name)
        IO.File.SetLastWriteTime(Path.Combine(dir, name), written)
    End Sub

    ''' <summary>The texts of a list's items (ListView items or strings).</summary>
    Public Function Texts(ByVal items As IEnumerable) As String()
        Return items.Cast(Of Object).Select(Function(i) If(TypeOf i Is ListViewItem, CType(i, ListViewItem).Text, CStr(i))).ToArray()
    End Function

    Public Function Files(ByVal dir As String) As String()
        Return Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>The ids of the running processes that WinToolZone lists under this name.</summary>
    Public Function Running(ByVal exe As String) As List(Of Integer)
        Return WinToolZone.Process.CEProcessList().Where(Function(p) p.ProcessEXE = exe).Select(Function(p) p.ProcessID).ToList()
    End Function
End Module

''' <summary>
''' The POI web server stand-in on a free port, serving the example data (www) to the user and password
''' that the tests' PoiDirCfg.txt holds, set as the programs' proxy as http_proxy would.
''' </summary>
Public Class Server
    Implements IDisposable
    Private ReadOnly Proc As Process

    Public Sub New()
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Proc = Process.Start(New ProcessStartInfo("mono", "PoiServer.exe www " & port & " user secret") With {.WorkingDirectory = App.Folder, .UseShellExecute = False})
        For i As Integer = 1 To 100
            Try
                Using probe As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & port)
    End Sub

    ''' <summary>The example poi.xml, as the last list fetched.</summary>
    Public Shared Sub CopyList()
        File.Copy(Path.Combine(App.Folder, "www", "poi.xml"), Path.Combine(App.Folder, "Poi.xml"), True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Proc.Kill()
        Proc.WaitForExit()
    End Sub
End Class
