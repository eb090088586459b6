<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the program's message boxes and file dialogs as a person at the screen would, from a
''' WinForms timer that ticks inside their modal loops (Mono shows a MsgBox as a MessageBoxForm).
''' Answers are taken in order: a DialogResult for a Yes/No box, a path for a file dialog. An OK box
''' is closed with OK, and a box raised by a file dialog itself (overwrite, create) with OK or Yes.
''' </summary>
Friend Class UiDriver
    Implements IDisposable
    Public ReadOnly Answers As New Queue(Of Object)
    ''' <summary>Each box shown, as "caption|text".</summary>
    Public ReadOnly Messages As New List(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 40}

    Public Sub New(ParamArray answerList() As Object)
        For Each a In answerList
            Answers.Enqueue(a)
        Next
        Ticker.Start()
        AddHandler Application.ThreadException, AddressOf Thrown
    End Sub

    ''' <summary>An exception caught by the message loop (under Mono it ends the program) is kept as "exception|text".</summary>
    Private Sub Thrown(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Messages.Add("exception|" & e.Exception.ToString())
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        Dim forms = Application.OpenForms.Cast(Of Form)().ToList()
        Dim fileDialog = forms.FirstOrDefault(Function(f) f.GetType().Name.Contains("DialogForm"))
        For Each f In forms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim fld = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(f.Text & "|" & CStr(fld.GetValue(f)))
                Dim yesNo = f.Controls.OfType(Of Button)().Count() > 1
                If Not yesNo Then
                    f.DialogResult = DialogResult.OK
                ElseIf fileDialog IsNot Nothing Then
                    Dim ok = f.Controls.OfType(Of Button)().First(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))
                    ok.BeginInvoke(New MethodInvoker(AddressOf ok.PerformClick))
                Else
                    f.DialogResult = CType(Answers.Dequeue(), DialogResult)
                End If
                Return
            End If
        Next
        If fileDialog IsNot Nothing AndAlso fileDialog.Visible Then
            Dim answer = Answers.Dequeue()
            Dim buttons = AllControls(fileDialog).OfType(Of Button)().ToList()
            If answer Is Nothing Then
                buttons.First(Function(b) b.Text.Replace("&", "") = "Cancel").PerformClick()
            Else
                AllControls(fileDialog).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = CStr(answer)
                Dim ok = buttons.First(Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save")
                ' Clicked after this tick, since a box that the click raises must find the timer free.
                ok.BeginInvoke(New MethodInvoker(AddressOf ok.PerformClick))
            End If
        End If
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>Lets the message loop run for the given time, so timers and pending boxes are served.</summary>
    Public Shared Sub Pump(Optional ms As Integer = 300)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>The last box's text.</summary>
    Public ReadOnly Property LastMessage As String
        Get
            Return If(Messages.Count = 0, "", Messages(Messages.Count - 1))
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        RemoveHandler Application.ThreadException, AddressOf Thrown
        Ticker.Dispose()
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not TypeOf x Is SolDMenu).ToList()
            f.Close()
        Next
    End Sub
End Class

''' <summary>Shared set-up: the main window as the program starts it, and the sample files.</summary>
Friend Module TestData
    Public ReadOnly DataDir As String = Path.Combine(Path.GetDirectoryName(GetType(TestData).Assembly.Location), "data")

    ''' <summary>The main window, started as the program starts it; its .tmp files then go to a fresh folder.</summary>
    Public Function StartMenu() As SolDMenu
        Dim menu As New SolDMenu
        menu.Show()
        DirOpen = NewFolder()
        Return menu
    End Function

    ''' <summary>A copy of a data file in a fresh temp folder, so a test may write beside it.</summary>
    Public Function CopyOf(name As String) As String
        Dim target = Path.Combine(NewFolder(), name)
        File.Copy(Path.Combine(DataDir, name), target)
        Return target
    End Function

    Public Function NewFolder() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "soldtest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Opens a form from its menu item, lets fill set its controls and presses its 設定 (Button1). Boxes are
    ''' answered in order from answers, or declined with No when none are given.
    ''' </summary>
    Public Function RunForm(Of T As Form)(item As Func(Of SolDMenu, MenuItem), fill As Action(Of T), ParamArray answers() As Object) As List(Of String)
        Using menu = StartMenu()
            item(menu).PerformClick()
            UiDriver.Pump(100)
            Using form = Application.OpenForms.OfType(Of T)().Single(), ui As New UiDriver(If(answers.Length = 0, {DialogResult.No}, answers))
                fill(form)
                CType(form.Controls.Find("Button1", True).Single(), Button).PerformClick()
                UiDriver.Pump()
                Return ui.Messages
            End Using
        End Using
    End Function

    ''' <summary>Sets the form's TextBox1, TextBox2, … to values in order.</summary>
    Public Sub FillBoxes(form As Form, values() As String)
        For i = 0 To values.Length - 1
            CType(form.Controls.Find("TextBox" & (i + 1), True).Single(), TextBox).Text = values(i)
        Next
    End Sub

    ''' <summary>The message of 全体データ › データチェック on the model in memory.</summary>
    Public Function CheckFromMenu() As String
        Using menu = StartMenu(), ui As New UiDriver()
            menu.MainData11.PerformClick()
            Return ui.LastMessage
        End Using
    End Function

    Public Sub LoadModel(name As String)
        DfileInputU(Path.Combine(DataDir, name))
    End Sub
End Module
