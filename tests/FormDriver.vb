Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports WindowsApplication1
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives one RTI_Processor as a user would. A WinForms timer answers, in the order given,
''' the message boxes and dialogs that the form opens while a click runs, and keeps the text of
''' each message box. Each test works in a folder of its own under the temp folder.
''' </summary>
Public Class FormDriver
    Implements IDisposable

    Public ReadOnly Form As New RTI_Processor
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "rti_" & Guid.NewGuid().ToString("N")) & "/"
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private ReadOnly Unexpected As New List(Of String)
    Private WithEvents Clock As New Timer With {.Interval = 50}
    Private ReadOnly Placed As New List(Of String)
    Private Answered As Form

    Public Sub New()
        Directory.CreateDirectory(Folder)
        For Each dialog In {Form.dlgCommonDialog, Form.dlgLpsload, Form.dlgOpenLP}
            dialog.InitialDirectory = Folder
        Next
        Clock.Start()
    End Sub

    ''' <summary>The program folder, where the form looks for default.lps and the fitters.</summary>
    Public ReadOnly Property AppPath As String
        Get
            Return Form.App_Path()
        End Get
    End Property

    ''' <summary>Shows the form, which runs its Load handler, answering its dialogs.</summary>
    Public Sub Start(ParamArray replies() As Action(Of Form))
        Run(Sub() Form.Show(), replies)
    End Sub

    Public Sub Click(button As Button, ParamArray replies() As Action(Of Form))
        Run(Sub() button.PerformClick(), replies)
    End Sub

    Public Sub Click(item As ToolStripMenuItem, ParamArray replies() As Action(Of Form))
        Run(Sub() item.PerformClick(), replies)
    End Sub

    Private Sub Run(act As Action, replies() As Action(Of Form))
        For Each reply In replies
            Answers.Enqueue(reply)
        Next
        act()
        Application.DoEvents()
        Assert.Empty(Unexpected)
        Assert.Empty(Answers)
    End Sub

    ''' <summary>A reply that presses the button with this text.</summary>
    Public Shared Function Press(text As String) As Action(Of Form)
        Return Sub(dialog) FindButton(dialog, text).PerformClick()
    End Function

    ''' <summary>A reply to a file dialog: types the full path as the file name and accepts it.</summary>
    Public Shared Function Choose(file As String) As Action(Of Form)
        Return Sub(dialog)
                   ' Mono's dialog makes thumbnails of the images in its folder on a thread that
                   ' waits on this one, and accepting it meanwhile deadlocks: let them finish first.
                   For pause = 1 To 10
                       Application.DoEvents()
                       Threading.Thread.Sleep(20)
                   Next
                   Dim boxes = dialog.Controls.OfType(Of ComboBox)().ToList()
                   boxes(1).Text = file
                   FindButton(dialog, If(dialog.Text = "Save As", "Save", "Open")).PerformClick()
               End Sub
    End Function

    Private Shared Function FindButton(dialog As Form, text As String) As Button
        Return dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = text)
    End Function

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        If Answered IsNot Nothing AndAlso Answered.Visible Then Return
        Answered = Nothing
        Dim dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f IsNot Form AndAlso f.Visible)
        If dialog Is Nothing Then Return
        Answered = dialog
        Dim text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If text IsNot Nothing Then Messages.Add(CStr(text.GetValue(dialog)))
        If Answers.Count = 0 Then
            Unexpected.Add(dialog.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(dialog))))
            dialog.Close()
        Else
            Answers.Dequeue()(dialog)
        End If
    End Sub

    ''' <summary>Starts a form with a default.lps of these light positions in the program folder.</summary>
    Public Shared Function Started(ParamArray positions() As String) As FormDriver
        Dim d As New FormDriver
        WriteLps(d.AppPath & "default.lps", positions)
        d.Start()
        Return d
    End Function

    ''' <summary>Starts the form with these light positions and selects the data folder "store".</summary>
    Public Shared Function WithDataFolder(positions() As String) As FormDriver
        Dim d = Started(positions)
        Directory.CreateDirectory(d.Folder & "store")
        d.SelectDataFolder("store")
        Return d
    End Function

    ''' <summary>Selects this folder of the test's with Select Data Folder, then gives the replies.</summary>
    Public Sub SelectDataFolder(name As String, ParamArray replies() As Action(Of Form))
        Form.dlgDataFolder.SelectedPath = Folder & name
        Click(Form.cmdFolder, {Press("OK")}.Concat(replies).ToArray())
    End Sub

    ''' <summary>Processes the set whose first image is given, under this Object ID.</summary>
    Public Sub Process(id As String, firstImage As String)
        Form.txtObjectID.Text = id
        Click(Form.cmdOpen_Image, Choose(firstImage), Press("OK"))
    End Sub

    ''' <summary>Writes an lps file: the count, then one "x y z" line for each position.</summary>
    Public Shared Sub WriteLps(file As String, ParamArray positions() As String)
        IO.File.WriteAllLines(file, {CStr(positions.Length)}.Concat(positions))
    End Sub

    ''' <summary>
    ''' Places the fitter stand-in that the build put beside the program under each name, where the
    ''' form looks for it (App_Path() and the name); they are removed again with the driver.
    ''' </summary>
    Public Sub PlaceFitters(ParamArray names() As String)
        For Each name In names
            Directory.CreateDirectory(Path.GetDirectoryName(AppPath & name))
            File.Copy(Path.Combine(AppPath, "hshfitter.exe"), AppPath & name, True)
            Placed.Add(AppPath & name)
        Next
    End Sub

    ''' <summary>Waits for a file that a batch run writes, and returns its text.</summary>
    Public Shared Function WaitFor(file As String) As String
        Dim waited = Stopwatch.StartNew()
        Do Until IO.File.Exists(file) AndAlso New FileInfo(file).Length > 0
            If waited.Elapsed.TotalSeconds > 30 Then Assert.Fail("no " & file)
            Threading.Thread.Sleep(100)
        Loop
        Return IO.File.ReadAllText(file)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Form.Dispose()
        Placed.ForEach(AddressOf File.Delete)
        Directory.Delete(Folder, True)
    End Sub
End Class
