Imports System.Reflection

''' <summary>
''' Answers the program's modal dialogs as a user would: a timer on the UI thread finds the open
''' dialog, types the queued text into it (file name, folder, input box) and clicks the queued
''' button. The text of every message box is kept in Seen.
''' </summary>
Public Module Ui
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As New Queue(Of String())
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents poll As Timer

    ''' <summary>Queues the answer to the next dialog: the text to enter, then the button.</summary>
    Public Sub Reply(ByVal text As String, Optional ByVal button As String = "OK")
        answers.Enqueue({text, button})
        If poll Is Nothing Then poll = New Timer With {.Interval = 50, .Enabled = True}
    End Sub

    Public Sub Reset()
        Seen.Clear()
        answers.Clear()
    End Sub

    ''' <summary>A new Form1 shown, as the program shows it, in the folder of its data files.</summary>
    Public Function NewForm() As Form1
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Defaults()
        Reset()
        Reply(Nothing, "OK") ' a start with no data file would show a message box
        Dim f As New Form1()
        f.Show()
        Application.DoEvents()
        answers.Clear()
        Return f
    End Function

    ''' <summary>
    ''' The settings' shipped values, saved. Mono's Reset reloads what an earlier test saved.
    ''' </summary>
    Public Sub Defaults()
        For Each p As Configuration.SettingsProperty In My.MySettings.Default.Properties
            My.MySettings.Default(p.Name) = Convert.ChangeType(p.DefaultValue, p.PropertyType, Globalization.CultureInfo.InvariantCulture)
        Next
        My.MySettings.Default.Save()
    End Sub

    Private Sub poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles poll.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse answered.Contains(f) Then Continue For
            answered.Add(f)
            AddHandler f.VisibleChanged, AddressOf Hidden ' a dialog object shows the same form again
            Dim msg As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If msg IsNot Nothing Then Seen.Add(CStr(msg.GetValue(f)))
            Dim a As String() = If(answers.Count > 0, answers.Dequeue(), {Nothing, "Cancel"})
            If a(0) IsNot Nothing Then Enter(f, a(0))
            Dim b As Button = Find(Of Button)(f, Function(x) x.Text = a(1) OrElse (a(1) = "OK" AndAlso x.Text = "Open"))
            If b Is Nothing Then b = Find(Of Button)(f, Function(x) x.Text = "OK" OrElse x.Text = "Cancel")
            b.PerformClick()
        Next
    End Sub

    Private Sub Hidden(ByVal sender As Object, ByVal e As EventArgs)
        If Not CType(sender, Form).Visible Then answered.Remove(CType(sender, Form))
    End Sub

    Private Sub Enter(ByVal f As Form, ByVal text As String)
        Dim tree As TreeView = Find(Of TreeView)(f, Function(x) True)
        If tree IsNot Nothing Then
            ' The folder the user picks: the dialog's path, with no other node selected in the tree.
            CType(f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), FolderBrowserDialog).SelectedPath = text
            tree.SelectedNode = Nothing
            Return
        End If
        Dim box As Control = Find(Of ComboBox)(f, Function(x) x.DropDownStyle = ComboBoxStyle.DropDown)
        If box Is Nothing Then box = Find(Of TextBox)(f, Function(x) True)
        box.Text = text
    End Sub

    Public Function Find(Of T As Control)(ByVal c As Control, ByVal pred As Func(Of T, Boolean)) As T
        For Each ch As Control In c.Controls
            If TypeOf ch Is T AndAlso pred(CType(ch, T)) Then Return CType(ch, T)
            Dim r As T = Find(ch, pred)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

    ''' <summary>Raises a control's protected event, as the user's action would: "OnDoubleClick", ...</summary>
    Public Sub Raise(ByVal c As Control, ByVal onEvent As String)
        c.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(EventArgs)}, Nothing).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>A new empty folder for one test's files.</summary>
    Public Function NewDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "winteqc-tests", Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
