Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts Form1 as the program does, from the exe's folder or the one given, with the splash clicked away and
''' every message box answered (by the button named in Answer); Dispose closes the window.
''' </summary>
Public Class Jukebox
    Implements IDisposable

    Public Form As Form1
    Public Messages As New List(Of String)
    Public SplashStatus As String = ""
    Public SplashImage As String = ""
    Public Answer As String = "OK"
    Public DialogFile As String = ""
    Public Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private WithEvents Closer As New System.Windows.Forms.Timer

    Public Sub New(Optional ByVal settings As String = Nothing, Optional ByVal from As String = Nothing)
        Environment.CurrentDirectory = If(from, Folder)
        File.Delete(Path.Combine(Folder, "Settings.ini"))
        If settings IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "Settings.ini"), settings)
        AddHandler Application.ThreadException, AddressOf Failed
        Closer.Interval = 50
        Closer.Start()
        Form = New Form1
        Form.Show()
        Pump(0.3)
    End Sub

    ''' <summary>
    ''' An exception in one of the window's handlers, which the message loop would show.
    ''' </summary>
    Public Errors As New List(Of Exception)

    Private Sub Failed(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Errors.Add(e.Exception)
    End Sub

    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim splash As frmSplash = TryCast(f, frmSplash)
            If splash IsNot Nothing Then
                SplashStatus = splash.txtStatus.Text
                SplashImage = splash.sImage
                splash.bCloseSplash = True
            ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible Then
                ' A file dialog: the file's name is typed in and Open pressed; a colour dialog: the
                ' palette's top left colour is clicked and OK pressed.
                Dim all As New List(Of Control)
                Dim walk As Action(Of Control) = Sub(c)
                                                     all.Add(c)
                                                     For Each child As Control In c.Controls
                                                         walk(child)
                                                     Next
                                                 End Sub
                walk(f)
                Dim name As ComboBox = all.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                If name IsNot Nothing Then name.Text = DialogFile Else Raise(all.First(Function(c) c.GetType().Name = "SmallColorControl" AndAlso c.Location = New Point(0, 15)), "OnClick")
                all.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = If(name Is Nothing, "OK", "Open")).PerformClick()
            ElseIf f.GetType().Name = "MessageBoxForm" Then
                Dim text As String = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                Messages.Add(text)
                Dim button As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = Answer)
                If button IsNot Nothing Then button.PerformClick() Else f.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs the window's events for a while, as the program's own loop would.
    ''' </summary>
    Public Sub Pump(ByVal seconds As Double)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' Runs the window's events until the condition holds; False when it doesn't within the time.
    ''' </summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > until Then Return False
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' A private field of the form, such as a deck's stream handle.
    ''' </summary>
    Public Function Field(ByVal name As String) As Object
        Return GetType(Form1).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(Form)
    End Function

    ''' <summary>
    ''' Runs a control's protected On... method, as the control does for a user's action.
    ''' </summary>
    Public Shared Sub Raise(ByVal control As Control, ByVal method As String, Optional ByVal args As EventArgs = Nothing)
        control.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, New Object() {If(args, EventArgs.Empty)})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Pump(0.1)
        Closer.Stop()
        Form.Dispose()
        RemoveHandler Application.ThreadException, AddressOf Failed
        Assert.Empty(Errors)
    End Sub
End Class
