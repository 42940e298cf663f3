Imports System.Linq

''' <summary>
''' Answers the dialogs a menu action opens, as a user would: a timer started before the action's
''' call hands the top shown form to the next step, which acts on it when it is the form the step
''' waits for. The act runs through BeginInvoke, so a dialog it opens in turn is answered by the next step.
''' The text of every message box answered is kept in Messages.
''' </summary>
Public Class UI
    Implements IDisposable

    Public Messages As New List(Of String)
    Private mvarSteps As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private WithEvents mvarTimer As New Timer With {.Interval = 100}
    Private mvarBusy As New HashSet(Of Form)

    Public Sub New(ByVal ParamArray steps() As KeyValuePair(Of Type, Action(Of Form)))
        For Each s In steps
            mvarSteps.Enqueue(s)
        Next
        mvarTimer.Start()
    End Sub

    Public ReadOnly Property Pending() As Integer
        Get
            Return mvarSteps.Count
        End Get
    End Property

    Private Sub mvarTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mvarTimer.Tick
        If mvarSteps.Count = 0 Then Exit Sub
        Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible)
        ' A form whose act is still running (a dialog it opened is on top) is not handed on again,
        ' nor one still disabled by a dialog that has just closed.
        If f Is Nothing OrElse Not f.Enabled OrElse mvarBusy.Contains(f) OrElse Not mvarSteps.Peek().Key.IsInstanceOfType(f) Then Exit Sub
        Dim act As Action(Of Form) = mvarSteps.Dequeue().Value
        If f.GetType() Is MessageBoxForm Then Messages.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
        mvarBusy.Add(f)
        f.BeginInvoke(New MethodInvoker(Sub()
                                            act(f)
                                            mvarBusy.Remove(f)
                                        End Sub))
    End Sub

    Private Shared MessageBoxForm As Type = GetType(MessageBox).GetNestedType("MessageBoxForm", Reflection.BindingFlags.NonPublic)

    ''' <summary>Answers the next message box with the button of that caption.</summary>
    Public Shared Function Answer(ByVal button As String) As KeyValuePair(Of Type, Action(Of Form))
        Return New KeyValuePair(Of Type, Action(Of Form))(MessageBoxForm, Sub(f As Form) Click(f, button))
    End Function

    ''' <summary>Acts on the next form of type T.</summary>
    Public Shared Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As KeyValuePair(Of Type, Action(Of Form))
        Return New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f As Form) act(CType(f, T)))
    End Function

    ''' <summary>Clicks the button of that caption (or name) on the form.</summary>
    Public Shared Function Click(ByVal f As Control, ByVal button As String) As Boolean
        For Each c As Control In f.Controls
            If TypeOf c Is Button And (c.Text.Replace("&", "") = button Or c.Name = button) Then
                CType(c, Button).PerformClick()
                Return True
            End If
            If Click(c, button) Then Return True
        Next
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mvarTimer.Stop()
    End Sub
End Class
