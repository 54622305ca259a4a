Imports System.Threading

''' <summary>
''' Starts the program as a user does (its entry point, on an STA thread of its own, with the
''' ChainCopy2.ini the test gives in the program's folder) and runs test code on its UI thread.
''' </summary>
Public Module App
    Public ReadOnly ProgramDir As String = Path.GetDirectoryName(GetType(ChainCopy2.Form1).Assembly.Location)
    Public ReadOnly IniPath As String = Path.Combine(ProgramDir, "ChainCopy2.ini")
    Public ReadOnly Sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
    Public Main As ChainCopy2.Form1
    Private UiThread As Thread

    Public Function Start(Optional ByVal IniLines() As String = Nothing) As ChainCopy2.Form1
        If IniLines Is Nothing Then
            File.Delete(IniPath)
        Else
            File.WriteAllLines(IniPath, IniLines, Sjis)
        End If
        UiThread = New Thread(Sub() GetType(ChainCopy2.Form1).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.IsBackground = True
        UiThread.Start()
        Main = WaitForForm(Of ChainCopy2.Form1)()
        Return Main
    End Function

    ''' <summary>Closes the main window as its close box does, and waits for the program to end.</summary>
    Public Sub Quit()
        OnUi(Sub() Main.Close())
        Assert.True(UiThread.Join(20000), "the program did not end")
    End Sub

    Public Sub OnUi(ByVal Work As Action)
        Main.Invoke(Work)
    End Sub

    Public Function OnUi(Of T)(ByVal Work As Func(Of T)) As T
        Return CType(Main.Invoke(Work), T)
    End Function

    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal What As String = "the condition", Optional ByVal Seconds As Integer = 30)
        Dim Limit As Date = Date.Now.AddSeconds(Seconds)
        Do Until Condition()
            If Date.Now > Limit Then Throw New TimeoutException("timed out waiting for " & What)
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Waits until a window of the type, with the title if one is given, is shown, and gives it.
    ''' Mono shows a window before its handle is made, and Invoke runs on the calling thread until
    ''' then, so the window is given once Invoke goes to its own thread.
    ''' </summary>
    Public Function WaitForForm(Of T As Form)(Optional ByVal Title As String = Nothing) As T
        Dim Found As T = Nothing
        WaitFor(Function()
                    Found = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso f.InvokeRequired AndAlso (Title Is Nothing OrElse f.Text = Title))
                    Return Found IsNot Nothing
                End Function, If(Title, GetType(T).Name))
        Return Found
    End Function

    Public Function NewDir() As String
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "cc2test", Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(Dir)
        Return Dir
    End Function

    ''' <summary>Drops the paths on a box's list through the list's own drop handler.</summary>
    Public Sub DropFiles(ByVal Box As ChainCopy2.UserControl1, ByVal ParamArray Paths() As String)
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, Paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        Raise(Box, "ListView1_DragDrop", False, {Box.ListView1, e})
    End Sub

    ''' <summary>
    ''' Runs a form's own event handler (private ones too) on the UI thread as a click does. With
    ''' Modal, it does not wait: the handler opens a dialog that the test then answers. Args, when
    ''' given, are the handler's sender and event data.
    ''' </summary>
    Public Sub Raise(ByVal Target As Object, ByVal Handler As String, Optional ByVal Modal As Boolean = False, Optional ByVal Args() As Object = Nothing)
        Dim Method = Target.GetType().GetMethod(Handler, Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
        If Args Is Nothing Then Args = If(Method.GetParameters().Length = 0, New Object() {}, New Object() {Nothing, EventArgs.Empty})
        Dim Work As Action = Sub() Method.Invoke(Target, Args)
        If Modal Then Main.BeginInvoke(Work) Else OnUi(Work)
    End Sub

    ''' <summary>A 1 x 1 grid whose box copies into Dest, with the given box keys ("DOING=1", ...).</summary>
    Public Function OneBox(ByVal Dest As String, ByVal ParamArray BoxKeys() As String) As String()
        Return {"BOX_NUMBER_X=1", "BOX_NUMBER_Y=1", "[00]SAVEPATH=" & Dest}.Concat(BoxKeys.Select(Function(k) "[00]" & k)).ToArray()
    End Function

    ''' <summary>Turns the start button on and waits until the box's queue is empty.</summary>
    Public Sub RunQueue(ByVal Box As ChainCopy2.UserControl1)
        OnUi(Sub() Main.CheckBox1.Checked = True)
        WaitForQueue(Box)
    End Sub

    ''' <summary>Waits until the box's queue is empty and no copy runs.</summary>
    Public Sub WaitForQueue(ByVal Box As ChainCopy2.UserControl1)
        WaitFor(Function() OnUi(Function() Box.ListView1.Items.Count = 0 AndAlso Main.BackgroundThred_Copy Is Nothing), "the queue to end")
    End Sub

    Public Function MakeFile(ByVal FullPath As String, ByVal Size As Integer, Optional ByVal Seed As Integer = 1) As Byte()
        Dim Data(Size - 1) As Byte
        Dim Rnd As New Random(Seed)
        Rnd.NextBytes(Data)
        Directory.CreateDirectory(Path.GetDirectoryName(FullPath))
        File.WriteAllBytes(FullPath, Data)
        File.SetLastWriteTime(FullPath, New Date(2015, 3, 4, 5, 6, 7))
        Return Data
    End Function

    ''' <summary>The rows of the box's history window, opened with its arrow icon.</summary>
    Public Function HistoryRows(ByVal Box As ChainCopy2.UserControl1) As String()()
        Raise(Box, "PictureBox_History_Click", True)
        Dim History = WaitForForm(Of ChainCopy2.Form7)()
        Dim Rows = OnUi(Function() History.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()).ToArray())
        CloseWith(History, Sub() History.Close())
        Return Rows
    End Function

    Public ReadOnly StubsDir As String = Path.GetFullPath(Path.Combine(ProgramDir, "..", "..", "..", "..", "..", "stubs"))

    ''' <summary>Puts a stand-in folder of stubs/ (FastCopy, HandBrake) in the program's folder, or takes it away.</summary>
    Public Sub PutStub(ByVal Name As String, ByVal Present As Boolean)
        Dim Target As String = Path.Combine(ProgramDir, Name)
        If Directory.Exists(Target) Then Directory.Delete(Target, True)
        If Present Then Process.Start("cp", "-r """ & Path.Combine(StubsDir, Name) & """ """ & ProgramDir & """").WaitForExit()
    End Sub

    ''' <summary>Opens a dialog through the handler that opens it, and gives the dialog.</summary>
    Public Function OpenDialog(Of T As Form)(ByVal Owner As Object, ByVal Handler As String) As T
        Raise(Owner, Handler, True)
        Return WaitForForm(Of T)()
    End Function

    ''' <summary>Waits for the message box with the given title and closes it with its button.</summary>
    Public Sub CloseMessage(ByVal Title As String)
        Dim Message As Form = WaitForForm(Of Form)(Title)
        CloseWith(Message, Sub() Message.Controls.OfType(Of Button)().First().PerformClick())
    End Sub

    ''' <summary>Answers the InputBox with the given title.</summary>
    Public Sub AnswerInputBox(ByVal Title As String, ByVal Text As String)
        Dim Box As Form = WaitForForm(Of Form)(Title)
        CloseWith(Box, Sub()
                           Box.Controls.OfType(Of TextBox)().Single().Text = Text
                           Box.AcceptButton.PerformClick()
                       End Sub)
    End Sub

    ''' <summary>
    ''' Answers a dialog on the UI thread and waits until its ShowDialog has returned, so that the
    ''' next step does not run inside the dialog's own loop or answer it a second time.
    ''' </summary>
    Public Sub CloseWith(ByVal Dialog As Form, ByVal Answer As Action)
        OnUi(Answer)
        WaitFor(Function() OnUi(Function() Not Dialog.Modal), "the dialog to close")
    End Sub
End Module
