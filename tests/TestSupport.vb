Imports System.Reflection
Imports System.Text
Imports System.Web.Script.Serialization

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What every test shares: the program's settings folder in a temp folder (set before the program's
''' own classes fix their file names from it), a fresh copy of the sample Facebook store, and the
''' data file's items as @dream hands them over.
''' </summary>
Friend Module TestEnv

    Friend ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "braravik-tests-" & Guid.NewGuid().ToString("N"))).FullName & "/"
    Friend ReadOnly ShiftJis As Encoding = Encoding.GetEncoding("shift_jis")

    Friend ReadOnly Property IniFile As String
        Get
            Return frmFbMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini"
        End Get
    End Property

    ''' <summary>
    ''' Empties the settings folder, copies the sample store (with its pictures) for this test
    ''' and signs the program in; returns the store's path.
    ''' </summary>
    Friend Function Fresh() As String
        frmFbMain.DirName = Folder
        For Each file In Directory.GetFiles(Folder)
            IO.File.Delete(file)
        Next
        Dim sample As String = Path.GetDirectoryName(GetType(Facebook.FacebookClient).Assembly.Location)
        Dim store As String = Directory.CreateDirectory(Path.Combine(Folder, "store-" & Guid.NewGuid().ToString("N"))).FullName
        For Each name In {"facebook.json", "me.png", "friend.png", "page.png"}
            IO.File.Copy(Path.Combine(sample, name), Path.Combine(store, name))
        Next
        Environment.SetEnvironmentVariable("FACEBOOK_STUB_DATA", Path.Combine(store, "facebook.json"))
        frmFbMain.token = "token-of-the-test"
        frmFbMain.targetId = ""
        Return Path.Combine(store, "facebook.json")
    End Function

    ''' <summary>
    ''' The rows of a table of the store as they stand in its file.
    ''' </summary>
    Friend Function Rows(ByVal table As String) As List(Of Dictionary(Of String, Object))
        Dim store = DirectCast(New JavaScriptSerializer().DeserializeObject(IO.File.ReadAllText(Environment.GetEnvironmentVariable("FACEBOOK_STUB_DATA"))), Dictionary(Of String, Object))
        If Not store.ContainsKey(table) Then Return New List(Of Dictionary(Of String, Object))
        Return DirectCast(store(table), IEnumerable(Of Object)).Cast(Of Dictionary(Of String, Object)).ToList()
    End Function

    Friend Sub WriteTemplates(ByVal ParamArray nameServiceBody() As String)
        Dim list As New List(Of XMLTemplate)
        For i As Integer = 0 To nameServiceBody.Length - 1 Step 3
            list.Add(New XMLTemplate With {.SettingName = nameServiceBody(i), .ServiceName = nameServiceBody(i + 1), .Tempcontent = nameServiceBody(i + 2)})
        Next
        XMLData.TempWriter(list.ToArray())
    End Sub

    Friend Function TemplateNames() As String()
        Return XMLData.TempReader().Select(Function(t) t.SettingName).ToArray()
    End Function

    ''' <summary>
    ''' Calls a method of the program's own, private ones too, as its event wiring would.
    ''' </summary>
    Friend Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim type As Type = target.GetType()
        Do
            Dim method = type.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            If method IsNot Nothing Then Return method.Invoke(target, args)
            type = type.BaseType
        Loop
    End Function

    Friend Sub Click(ByVal target As Object, ByVal handler As String)
        CallPrivate(target, handler, target, EventArgs.Empty)
    End Sub

    Friend Function Field(ByVal target As Object, ByVal name As String) As Object
        Return GetType(frmFbMain).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    Friend Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        GetType(frmFbMain).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(target, value)
    End Sub

End Module

''' <summary>
''' The main form shown without its Load, which would read the test runner's command line as a
''' data file: its controls then answer Visible as the user sees them.
''' </summary>
Friend Class ShownMain
    Inherits frmFbMain

    Friend Sub New(Optional ByVal items As Specialized.NameValueCollection = Nothing)
        If items IsNot Nothing Then SetField(Me, "EachItems", items)
        Show()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    End Sub

End Class

''' <summary>
''' Answers the modal boxes that open while it lives: a message box is closed with Answer and its
''' title recorded; any other modal form is handed once to OnForm.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 30}
    Private ReadOnly _seen As New List(Of Form)
    Friend ReadOnly Titles As New List(Of String)
    Friend Answer As DialogResult = DialogResult.OK
    Friend OnForm As Action(Of Form)

    Friend Sub New()
        AddHandler _timer.Tick, AddressOf Tick
        _timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            If form.GetType().Name = "MessageBoxForm" Then
                If Not _seen.Contains(form) Then Titles.Add(form.Text)
                _seen.Add(form)
                form.DialogResult = Answer
            ElseIf form.Modal AndAlso Not _seen.Contains(form) AndAlso OnForm IsNot Nothing Then
                _seen.Add(form)
                OnForm(form)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub

End Class
