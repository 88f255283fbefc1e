Imports System.IO
Imports System.Reflection

''' <summary>
''' Runs Form1 as the program builds it, its update check pointed at a version file of the test's
''' own. Under Mono the message boxes and the file dialog are forms in Application.OpenForms; a
''' timer on the test's thread answers them while they wait.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly _appFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "NanoProtect")
    Private ReadOnly _work As String = Path.Combine(Path.GetTempPath(), "NanoProtect.Tests")
    Private ReadOnly _startFolder As String = Environment.CurrentDirectory
    Private ReadOnly _list As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "md5")
    Private ReadOnly _listAway As String = Path.Combine(_work, "list away")
    Private ReadOnly _messages As New List(Of String)
    Private _fileToChoose As String
    Private WithEvents _answer As New Timer With {.Interval = 100, .Enabled = True}

    Public Sub New()
        Directory.CreateDirectory(_work)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _answer.Dispose()
        Environment.CurrentDirectory = _startFolder
        If Directory.Exists(_listAway) Then Directory.Move(_listAway, _list)
        Directory.Delete(_work, True)
        If Directory.Exists(_appFolder) Then Directory.Delete(_appFolder, True)
    End Sub

    ''' <summary>Shows a Form1 whose update check finds the given version, or fails without one.</summary>
    Private Function Start(version As String) As Form1
        Dim verFile As String = Path.Combine(_work, "ver.txt")
        If version IsNot Nothing Then File.WriteAllText(verFile, version)
        Environment.SetEnvironmentVariable("NANOPROTECT_UPDATE_URL", New Uri(verFile).AbsoluteUri)
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    Private Shared Function Find(parent As Control, name As String) As Control
        Return parent.Controls.Find(name, True).Single()
    End Function

    Private Shared Function Descendants(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ''' <summary>Calls a control's protected event method, as its window's message would.</summary>
    Private Shared Sub Raise(control As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {e})
    End Sub

    Private Shared Sub Drag(skin As Control, fromPoint As Point, toPoint As Point)
        Raise(skin, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, fromPoint.X, fromPoint.Y, 0))
        Raise(skin, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, toPoint.X, toPoint.Y, 0))
        Raise(skin, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, toPoint.X, toPoint.Y, 0))
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles _answer.Tick
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim text As FieldInfo = open.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim openButton As Button = Descendants(open).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Open")
            If text IsNot Nothing Then
                _messages.Add(CStr(text.GetValue(open)))
                open.Close()
            ElseIf openButton IsNot Nothing AndAlso _fileToChoose Is Nothing Then
                ' Answered once already: closing it cancels, so the test fails rather than waits.
                open.Close()
            ElseIf openButton IsNot Nothing Then
                Dim label As Label = Descendants(open).OfType(Of Label)().Single(Function(l) l.Text = "File name:")
                Descendants(open).OfType(Of ComboBox)().OrderBy(Function(c) Math.Abs(c.Top - label.Top)).First().Text = _fileToChoose
                _fileToChoose = Nothing
                ' Clicked after this tick, which must end for the timer to answer what the click shows.
                open.BeginInvoke(New Action(AddressOf openButton.PerformClick))
            End If
        Next
    End Sub

    <Fact>
    Public Sub TheCloseButtonClosesTheFormAndRemovesTheNanoProtectFolder()
        Dim form As Form1 = Start("1.0.0")
        Raise(Find(form, "FlatClose1"), "OnClick", EventArgs.Empty)
        Assert.True(form.IsDisposed)
        Assert.False(Directory.Exists(_appFolder))
    End Sub

    <Fact>
    Public Sub TheMinimizeButtonMinimizesTheForm()
        Dim form As Form1 = Start("1.0.0")
        Raise(Find(form, "FlatMini1"), "OnClick", EventArgs.Empty)
        ' The window manager minimizes the window in its own time.
        Dim waited As Stopwatch = Stopwatch.StartNew()
        While form.WindowState <> FormWindowState.Minimized AndAlso waited.ElapsedMilliseconds < 5000
            Application.DoEvents()
        End While
        Assert.Equal(FormWindowState.Minimized, form.WindowState)
        form.Close()
    End Sub

    <Fact>
    Public Sub DraggingTheHeaderMovesTheFormButDraggingTheBodyDoesNot()
        Dim form As Form1 = Start("1.0.0")
        Dim moved As Point = form.Location + New Size(30, 20)
        Drag(Find(form, "FormSkin1"), New Point(100, 20), New Point(130, 40))
        Assert.Equal(moved, form.Location)
        Drag(Find(form, "FormSkin1"), New Point(100, 150), New Point(130, 170))
        Assert.Equal(moved, form.Location)
        form.Close()
    End Sub

    <Theory>
    <InlineData("1.0.0", "100")>
    <InlineData(Nothing, "")>
    Public Sub TheSameVersionOrAFailedCheckShowsTheWindowWithoutAMessage(version As String, found As String)
        Dim form As Form1 = Start(version)
        Assert.Empty(_messages)
        Assert.True(form.Visible)
        Assert.Equal(found, Find(form, "ver").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub AnotherVersionShowsBothUpdateMessages()
        Start("1.0.1").Close()
        Assert.Equal({"Une mise a jour a été trouver !", "le programme de mise a jour va s'éxecuter."}, _messages)
    End Sub

    <Fact>
    Public Sub ClosingTheFormRemovesTheDownloadedFileAndTheTempFolder()
        Dim form As Form1 = Start("1.0.0")
        Assert.True(File.Exists(Path.Combine(_appFolder, "temp", "ver.txt")))
        form.Close()
        Assert.False(Directory.Exists(Path.Combine(_appFolder, "temp")))
        Assert.True(Directory.Exists(_appFolder))
    End Sub

    <Theory>
    <InlineData("X5O!P%@AP[4\PZX54(P^)7CC)7}$EICAR-STANDARD-ANTIVIRUS-TEST-FILE!$H+H*", "44d88612fea8a8f36de82e1278abb02f", True,
                "Le fichier est infecté.")>
    <InlineData("clean", "123402c04dcfb6625f688f771a5fc05d", True, "Le fichier n'est pas infecté.")>
    <InlineData("clean", "123402c04dcfb6625f688f771a5fc05d", False, "Le fichier de référence n'a pas été trouvé.")>
    Public Sub VerifierShowsTheHashAndLooksItUpInTheShippedList(content As String, hash As String, withList As Boolean, messages As String)
        ' The list is read from the program folder, here the build output, whatever the working folder.
        Environment.CurrentDirectory = _work
        If Not withList Then Directory.Move(_list, _listAway)
        ' Mono's file dialog opens where it was last left, kept in ~/.mono/mwf_config; a Desktop:// left
        ' there fails on a machine with no ~/Desktop, so the dialog starts in the work folder.
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", _work})
        _fileToChoose = Path.Combine(_work, "chosen.bin")
        File.WriteAllText(_fileToChoose, content)
        Dim form As Form1 = Start("1.0.0")
        Raise(Find(form, "FlatStickyButton1"), "OnClick", EventArgs.Empty)
        Assert.Equal(hash, Find(form, "signaturefile").Text)
        Assert.Equal(messages.Split("|"c), _messages)
        form.Close()
    End Sub

End Class
