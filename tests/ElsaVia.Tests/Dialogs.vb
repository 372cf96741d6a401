Imports System.Reflection

''' <summary>
''' Answers the modal windows that a step of the program opens, in turn, as a user would: each
''' answer takes the next window; a window with no answer left is confirmed (its accept or first
''' button). Seen holds "caption: message" of every window answered.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly answers As New List(Of Action(Of Form))
    ' The window type an answer made by Prepare is for; other answers take any window.
    Private Shared ReadOnly AnswerFor As New Dictionary(Of Action(Of Form), Type)
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents Timer As New Timer With {.Interval = 50}
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ParamArray answerList As Action(Of Form)())
        answers.AddRange(answerList)
        Timer.Start()
    End Sub

    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        ' Only the newest modal window takes input; the ones below it wait until it is closed.
        Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing OrElse answered.Contains(f) Then Return
        answered.Add(f)
        Dim field = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Seen.Add(f.Text & ": " & If(field Is Nothing, "", CStr(field.GetValue(f))))
        Dim answer = answers.FirstOrDefault(Function(a) AnswerFor.ContainsKey(a) AndAlso AnswerFor(a) Is f.GetType())
        If answer Is Nothing Then answer = answers.FirstOrDefault(Function(a) Not AnswerFor.ContainsKey(a))
        If answer Is Nothing Then answer = AddressOf Confirm Else answers.Remove(answer)
        f.BeginInvoke(Sub() answer(f))
    End Sub

    Public ReadOnly Property Pending As Integer
        Get
            Return answers.Count
        End Get
    End Property

    ''' <summary>Text of every window answered so far, one line each.</summary>
    Public ReadOnly Property Text As String
        Get
            Return String.Join(vbNewLine, Seen)
        End Get
    End Property

    Public Shared Sub Confirm(f As Form)
        Dim button = If(TryCast(f.AcceptButton, Button), AllControls(f).OfType(Of Button).First())
        button.PerformClick()
    End Sub

    ''' <summary>Clicks the button whose text (without its "&amp;") is the given one.</summary>
    Public Shared Function Press(text As String) As Action(Of Form)
        Return Sub(f) AllControls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function

    ''' <summary>Answers a file dialog with the given path.</summary>
    Public Shared Function ChooseFile(path As String) As Action(Of Form)
        Return Sub(f)
                   AllControls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   Confirm(f)
               End Sub
    End Function

    ''' <summary>Answers a window of type T only: runs a step on it, e.g. to tick its boxes, then the given answer.</summary>
    Public Shared Function Prepare(Of T As Form)(setUp As Action(Of T), Optional answer As Action(Of Form) = Nothing) As Action(Of Form)
        Dim typed As Action(Of Form) = Sub(f)
                                           setUp(DirectCast(f, T))
                                           If answer IsNot Nothing Then answer(f)
                                       End Sub
        AnswerFor(typed) = GetType(T)
        Return typed
    End Function

    Public Shared Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each child In AllControls(c)
                Yield child
            Next
        Next
    End Function

    ''' <summary>Lets the message loop run until the condition holds or the time is up.</summary>
    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do Until condition() OrElse DateTime.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer.Stop()
        Timer.Dispose()
    End Sub
End Class
