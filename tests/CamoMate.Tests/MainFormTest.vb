Imports System.Reflection
Imports CamoMate

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's main window as the start does: the My.Forms default instance, loaded in
''' an empty folder of its own. Each test gets a new window, closed without a prompt afterwards.
''' </summary>
Public MustInherit Class MainFormTest
    Implements IDisposable

    Protected Main As MainForm
    Protected Folder As String

    Protected Sub New()
        Me.New(True)
    End Sub

    Protected Sub New(startNow As Boolean)
        Folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
        If startNow Then Start()
    End Sub

    Protected Sub Start()
        Global.CamoMate.My.MyProject.Forms.MainForm = Nothing
        Main = Global.CamoMate.My.MyProject.Forms.MainForm
        Main.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Main IsNot Nothing AndAlso Not Main.IsDisposed Then
            Main.DataSaved = True
            Answer(DialogResult.No, AddressOf Main.Close)
        End If
        Global.CamoMate.My.MyProject.Forms.MainForm = Nothing
    End Sub

    ''' <summary>Calls a member that the form's own events call, public or not.</summary>
    Protected Shared Function Run(target As Object, name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Return m.Invoke(target, args)
    End Function

    ''' <summary>
    ''' Runs an action that opens modal dialogs and answers each with the result. Returns the
    ''' captions of the dialogs, in order, with the message of each message box after a "|".
    ''' Other dialogs go to onDialog where one is given, which then closes them.
    ''' </summary>
    Protected Shared Function Answer(result As DialogResult, action As Action, Optional onDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal AndAlso f.Visible AndAlso f.Tag IsNot "answered" Then
                                       f.Tag = "answered"
                                       Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                       seen.Add(f.Text & If(text Is Nothing, "", "|" & CStr(text.GetValue(f))))
                                       If onDialog IsNot Nothing AndAlso text Is Nothing Then
                                           onDialog(f)
                                       Else
                                           f.DialogResult = If(result = DialogResult.None, DialogResult.Cancel, result)
                                       End If
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>
    ''' Answers Mono's file dialog with a file name and, if given, a file type. The dialog is to
    ''' show an empty folder: Mono's file view can deadlock when the type changes while it reads
    ''' the pictures of a folder.
    ''' </summary>
    Protected Shared Sub ChooseFile(f As Form, fileName As String, Optional filterIndex As Integer = 0)
        ' Of its plain combo boxes, the file type comes first and the file name second.
        Dim boxes = f.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox)).ToList()
        If filterIndex > 0 Then boxes(0).SelectedIndex = filterIndex - 1
        boxes(1).Text = fileName
        f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
    End Sub

    Protected Function EmptyFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Folder, Path.GetRandomFileName())).FullName
    End Function

    Protected Function Layer(name As String) As MainForm.LAYER_OBJECT
        Return Main.LayerList.First(Function(l) l.LayerForm.GetLayerName = name)
    End Function

    Protected Function LayerNames() As String
        Return String.Join(",", Main.LayerList.Select(Function(l) l.LayerForm.GetLayerName))
    End Function

    ''' <summary>The pixels of a bitmap, row by row, every step-th pixel of every step-th row.</summary>
    Protected Shared Iterator Function Pixels(b As Bitmap, Optional stepSize As Integer = 1) As IEnumerable(Of Color)
        For y As Integer = 0 To b.Height - 1 Step stepSize
            For x As Integer = 0 To b.Width - 1 Step stepSize
                Yield b.GetPixel(x, y)
            Next
        Next
    End Function

    ''' <summary>Counts the pixels of a bitmap that are not fully transparent.</summary>
    Protected Shared Function Opaque(b As Bitmap) As Integer
        Return Pixels(b).Count(Function(c) c.A > 0)
    End Function

End Class
