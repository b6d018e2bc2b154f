Imports System.IO
Imports System.Reflection
Imports EasyFinance

' Windows Forms runs on one thread, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real Form1 as a user does: shows it in a folder of its own (where its database file
''' lands), raises MouseDown on its picture boxes and closes each message box that a click opens,
''' keeping its caption and text in Messages.
''' </summary>
Public Class FormDriver
    Implements IDisposable

    Public Const DatabaseFile As String = "\my documents\EasyFin.sdf"
    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Public ReadOnly Folder As String
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Form As Form1
    Private ReadOnly StartFolder As String = Environment.CurrentDirectory
    Private WithEvents Watcher As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal folder As String = Nothing)
        Me.Folder = If(folder, Path.Combine(Path.GetTempPath(), "easyfinance-" & Guid.NewGuid().ToString("N")))
        Directory.CreateDirectory(Me.Folder)
        Environment.CurrentDirectory = Me.Folder
        Watcher.Start()
        Form = New Form1()
        Form.Show()
        Application.DoEvents()
    End Sub

    ' Clicks at x, y on the named picture box, as the mouse would: the press goes to the topmost
    ' visible control there, which is another where a panel covers that part of the picture.
    Public Sub Click(ByVal picture As String, ByVal x As Integer, ByVal y As Integer)
        Dim screen As Drawing.Point = Control(Of Control)(picture).PointToScreen(New Drawing.Point(x, y))
        Dim target As Control = Nothing
        Dim child As Control = Form
        Do
            target = child
            child = target.GetChildAtPoint(target.PointToClient(screen), GetChildAtPointSkip.Invisible)
        Loop While child IsNot Nothing
        Dim point As Drawing.Point = target.PointToClient(screen)
        GetType(Control).GetMethod("OnMouseDown", Any).Invoke(target, {New MouseEventArgs(MouseButtons.Left, 1, point.X, point.Y, 0)})
        Application.DoEvents()
    End Sub

    ' Keys on a keypad whose first key is at left, top: digits and point on its first row,
    ' + - * / C = on its second, each 19 pixels wide on a 21-pixel pitch.
    Public Sub Keys(ByVal picture As String, ByVal left As Integer, ByVal top As Integer, ByVal keys As String)
        For Each key As Char In keys
            Dim index As Integer = "0123456789.".IndexOf(key)
            Dim row As Integer = 0
            If index < 0 Then index = "+-*/C=".IndexOf(key) : row = 1
            Click(picture, left + 21 * index + 9, top + 20 * row + 9)
        Next
    End Sub

    ' A control, field or property of the form, as the form itself holds it.
    Public Function Control(Of T)(ByVal name As String) As T
        Return CType(Value(name), T)
    End Function

    Public Function Value(ByVal name As String) As Object
        Dim field As FieldInfo = GetType(Form1).GetField(name, Any)
        If field IsNot Nothing Then Return field.GetValue(Form)
        Return GetType(Form1).GetProperty(name, Any).GetValue(Form)
    End Function

    Public Sub Menu(ByVal item As String)
        Control(Of MenuItem)(item).PerformClick()
        Application.DoEvents()
    End Sub

    Private Sub Watcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watcher.Tick
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            If open Is Form OrElse Not open.Modal Then Continue For
            Dim text As FieldInfo = open.GetType().GetField("msgbox_text", Any)
            Messages.Add(open.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(open))))
            open.DialogResult = DialogResult.OK
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watcher.Stop()
        If Not Form.IsDisposed Then Form.Dispose()
        Application.DoEvents()
        Environment.CurrentDirectory = StartFolder
    End Sub

End Class
