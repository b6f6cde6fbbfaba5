Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit.Abstractions
Imports Xunit.Sdk
Imports PrineBex

''' <summary>
''' The program as the tests use it: started once through its entry point, as "mono PrineBex.exe"
''' starts it, inside the network namespace that tests/run.sh makes, with the stand-in access
''' points' logs and image files in $PBX_RUN. Form1 stays open: closing it ends the process.
''' </summary>
Module TheProgram

    Public ReadOnly RunFolder As String = Environment.GetEnvironmentVariable("PBX_RUN")
    Public ReadOnly AP1 As String = Environment.GetEnvironmentVariable("PBX_AP1")
    Public ReadOnly AP2 As String = Environment.GetEnvironmentVariable("PBX_AP2")
    Private started As Form1

    Public ReadOnly Property Main As Form1
        Get
            If started Is Nothing Then
                ' The settings point at the stand-in network before anything reads them.
                PrineBex.My.MySettings.Default("BroadcastAddress") = Environment.GetEnvironmentVariable("PBX_BROADCAST")
                PrineBex.My.MySettings.Default("MondoStartAddress") = AP1
                Dim ui As New Thread(Sub() GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
                ui.IsBackground = True
                ui.Start()
                started = WaitFor(Function() Application.OpenForms.OfType(Of Form1).FirstOrDefault())
                ' Form1_Load ends with StartSearch.
                WaitFor(Function() If(UDP.DiscoveryRunning, started, Nothing))
            End If
            Return started
        End Get
    End Property

    Function WaitFor(Of T As Class)(probe As Func(Of T), Optional seconds As Integer = 30) As T
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            Dim found As T = probe()
            If found IsNot Nothing Then Return found
            If DateTime.Now > limit Then Throw New TimeoutException("waited " & seconds & " s")
            Thread.Sleep(100)
        Loop
    End Function

    Function OnUi(Of T)(work As Func(Of T)) As T
        Return CType(Main.Invoke(work), T)
    End Function

    Sub OnUi(work As Action)
        Main.Invoke(work)
    End Sub

    ''' <summary>
    ''' Clicks the button as a user does; its handler runs on the program's thread while the test
    ''' goes on.
    ''' </summary>
    Function Click(button As Button) As IAsyncResult
        Return Main.BeginInvoke(New Action(AddressOf button.PerformClick))
    End Function

    Sub WaitForHandler(click As IAsyncResult)
        Assert.True(click.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(60)), "the handler did not return")
        Main.EndInvoke(click)
    End Sub

    Function OpenForm(Of T As Form)() As T
        Return WaitFor(Function() OnUi(Function() Application.OpenForms.OfType(Of T).FirstOrDefault()))
    End Function

    Function OpenForm(kind As String) As Form
        Return WaitFor(Function() OnUi(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = kind)))
    End Function

    ''' <summary>
    ''' Answers Mono's file dialog as a user does: the name typed in "File name:", then Open.
    ''' </summary>
    Sub ChooseFile(path As String)
        Dim dialog As Form = OpenForm("DialogForm")
        OnUi(Sub()
                 dialog.Controls.OfType(Of ComboBox)().ElementAt(1).Text = path
                 dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
             End Sub)
    End Sub

    ''' <summary>
    ''' The text of the open message box, which is then closed with OK.
    ''' </summary>
    Function AnswerMessage() As String
        Dim box As Form = OpenForm("MessageBoxForm")
        Dim text As String = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
        OnUi(Sub() box.Controls.OfType(Of Button)().First().PerformClick())
        WaitFor(Function() If(OnUi(Function() box.Visible), Nothing, box))
        Return text
    End Function

    Sub Type(form As Form, box As String, keys As String)
        For Each key As Char In keys
            OnUi(Sub() CType(form.Controls(box), TextBox).AppendText(key))
        Next
    End Sub

    ''' <summary>
    ''' Fills a serial number form (frmDockSN, frmRPSN, APSN) as a user does and presses its first
    ''' button.
    ''' </summary>
    Sub Fill(form As Form, serial As String, pcb As Integer, model As Integer, mac As String)
        OnUi(Sub() form.Controls("TextBox1").Text = "")
        Type(form, "TextBox1", serial)
        OnUi(Sub()
                 CType(form.Controls("ComboBox1"), ComboBox).SelectedIndex = pcb
                 CType(form.Controls("ComboBox2"), ComboBox).SelectedIndex = model
             End Sub)
        FillMac(form, mac)
    End Sub

    ''' <summary>
    ''' Types the six MAC boxes m1 to m6 and presses the form's first button.
    ''' </summary>
    Sub FillMac(form As Form, mac As String)
        OnUi(Sub()
                 Dim values As String() = mac.Split(","c)
                 For box = 1 To 6
                     form.Controls("m" & box).Text = values(box - 1)
                 Next
             End Sub)
        Click(CType(form.Controls("Button1"), Button))
    End Sub

    Function Log(ap As Integer) As String()
        Return File.ReadAllLines(Path.Combine(RunFolder, "ap" & ap & ".log"))
    End Function

    ''' <summary>
    ''' The first line that the stand-in logs, after the first "after" lines, that holds part.
    ''' </summary>
    Function WaitForLog(ap As Integer, after As Integer, part As String) As String
        Return WaitFor(Function() Log(ap).Skip(after).FirstOrDefault(Function(line) line.Contains(part)))
    End Function

    Function Image(ap As Integer) As Byte()
        Return File.ReadAllBytes(Path.Combine(RunFolder, "ap" & ap & ".mdo"))
    End Function

    Function MondoFile(size As Integer) As (Path As String, Data As Byte())
        Dim data(size - 1) As Byte
        Call New Random(size).NextBytes(data)
        Dim name As String = Path.Combine(RunFolder, "test" & size & ".mdo")
        File.WriteAllBytes(name, data)
        Return (name, data)
    End Function

End Module

''' <summary>
''' Runs the tests of a class in the order they are written: they share one running program, and
''' the discovery tests need the search that the later jobs stop.
''' </summary>
Public Class WrittenOrder
    Implements ITestCaseOrderer

    Public Function OrderTestCases(Of TTestCase As ITestCase)(testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(c) c.TestMethod.Method.ToRuntimeMethod().MetadataToken)
    End Function

End Class
