Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's windows on one STA thread under the X display. A timer, which runs inside
''' every modal loop and DoEvents of the program, closes the message boxes (keeping their text),
''' fills in the file dialogs and runs the queued steps in order.
''' </summary>
Module Ui
    Public Boxes As New List(Of String)
    Private mSteps As New Queue(Of Func(Of Boolean))
    Private mFiles As New Queue(Of KeyValuePair(Of FileDialog, String))
    ''' <summary>One STA thread runs every window, as the program's one thread does.</summary>
    Private mThread As Thread
    Private mWork As New System.Collections.Concurrent.BlockingCollection(Of Action)

    ''' <summary>Queues a step; the timer calls it until it returns True.</summary>
    Sub [Then](ByVal stepDone As Func(Of Boolean))
        mSteps.Enqueue(stepDone)
    End Sub

    ''' <summary>Answers the next showing of the dialog with the file name.</summary>
    Sub Pick(ByVal dialog As FileDialog, ByVal fileName As String)
        mFiles.Enqueue(New KeyValuePair(Of FileDialog, String)(dialog, fileName))
    End Sub

    Sub Run(ByVal body As Action, Optional ByVal seconds As Integer = 30)
        Dim err As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        Boxes.Clear()
        If mThread Is Nothing Then
            mThread = New Thread(Sub()
                                     For Each a As Action In mWork.GetConsumingEnumerable()
                                         a()
                                     Next
                                 End Sub)
            mThread.IsBackground = True
            mThread.SetApartmentState(ApartmentState.STA)
            mThread.Start()
        End If
        mWork.Add(Sub()
                      Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                      AddHandler timer.Tick, AddressOf Answer
                      timer.Start()
                      Try
                          body()
                      Catch ex As Exception
                          err = ex
                      End Try
                      timer.Dispose()
                      done.Set()
                  End Sub)
        If Not done.WaitOne(seconds * 1000) Then Throw New TimeoutException("the window did not finish: " & String.Join("|", Boxes))
        mSteps.Clear()
        mFiles.Clear()
        If err IsNot Nothing Then Throw New Exception(err.ToString())
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing AndAlso f.Visible AndAlso Not f.Disposing Then
                Boxes.Add(text.GetValue(f))
                f.Close()
                Return
            End If
        Next
        If mFiles.Count > 0 Then
            Dim d As FileDialog = mFiles.Peek().Key
            Dim form As Form = Field(d, "form")
            If form IsNot Nothing AndAlso form.Visible Then
                CType(Field(d, "fileNameComboBox"), ComboBox).Text = mFiles.Dequeue().Value
                CType(Field(d, "openSaveButton"), Button).PerformClick()
                Return
            End If
        End If
        If mSteps.Count > 0 AndAlso mSteps.Peek()() Then mSteps.Dequeue()
    End Sub

    Private Function Field(ByVal o As Object, ByVal name As String) As Object
        Return GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    ''' <summary>Lets the window run for ms milliseconds.</summary>
    Sub Wait(ByVal ms As Integer)
        Dim t As DateTime = Now.AddMilliseconds(ms)
        While Now < t
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Raises the control's Click, as a click on it does, even where it is hidden.</summary>
    Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>A step: fills the open start-up dialog and presses OK.</summary>
    Function Connect(ByVal deviceType As Integer, ByVal com As Integer, Optional ByVal ip As String = "") As Func(Of Boolean)
        Return Function()
                   Dim d As dlgConnect = Application.OpenForms.OfType(Of dlgConnect).FirstOrDefault()
                   If d Is Nothing OrElse Not d.Visible Then Return False
                   d.cmbDeviceType.SelectedIndex = deviceType
                   d.cmbCom.SelectedIndex = com - 1
                   d.txtIP.Text = ip
                   d.OK_Button.PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>A step: once the window of type T has been shown, runs check on it and closes it.</summary>
    Function WhenShown(Of T As Form)(ByVal check As Action(Of T)) As Func(Of Boolean)
        Return Function()
                   Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault()
                   If f Is Nothing Then Return False
                   Dim done As Action = Sub()
                                            check(f)
                                            f.BeginInvoke(New Action(AddressOf f.Close))
                                        End Sub
                   If GetType(Form).GetField("shown_raised", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f) Then
                       done()
                   Else
                       AddHandler f.Shown, Sub() done()
                   End If
                   Return True
               End Function
    End Function
End Module

''' <summary>
''' A serial line: a socat pseudo-terminal pair in a new working directory, one end linked as COMn
''' for the program and the other as DEVICE for the device stand-in, which runs on a thread.
''' </summary>
Class Line
    Implements IDisposable
    Public Dev As Stubs.Device
    Private mSocat As Process

    Sub New(Optional ByVal version As Integer = 301, Optional ByVal mode As Byte = 2, Optional ByVal kind As Byte = 1, Optional ByVal withDevice As Boolean = True, Optional ByVal com As Integer = 1)
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        mSocat = Process.Start("socat", "pty,link=COM" & com & ",raw,echo=0 pty,link=DEVICE,raw,echo=0")
        For i As Integer = 1 To 100
            If File.Exists("COM" & com) And File.Exists("DEVICE") Then Exit For
            Thread.Sleep(50)
        Next
        gComNum = com
        If withDevice Then
            Dev = New Stubs.Device("DEVICE", version, mode, kind)
            Dim t As New Thread(AddressOf Dev.Run)
            t.IsBackground = True
            t.Start()
        End If
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        mSocat.Kill()
        mSocat.WaitForExit()
    End Sub
End Class
