Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers every modal MessageBox that a form shows while a test runs, so no test hangs on one,
''' and records each box's text for the test to check.
''' </summary>
Public Class MsgBoxes
    Public Shared ReadOnly Texts As New List(Of String)
    Public Shared Answer As DialogResult
    Private Shared WithEvents Watch As Timer

    ''' <summary>Forgets earlier texts and answers the boxes to come with the given button.</summary>
    Public Shared Sub Reset(Optional ByVal NewAnswer As DialogResult = DialogResult.OK)
        Texts.Clear()
        Answer = NewAnswer
        If Watch Is Nothing Then Watch = New Timer With {.Interval = 50}
        Watch.Start()
    End Sub

    Private Shared Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Box.GetType().Name = "MessageBoxForm" AndAlso Box.Visible AndAlso Box.DialogResult = DialogResult.None Then
                Texts.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
                Box.DialogResult = Answer
            End If
        Next
    End Sub

    ''' <summary>Lets the form's pending events run.</summary>
    Public Shared Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub
End Class

''' <summary>A test class whose forms are all closed after each test.</summary>
Public MustInherit Class FormTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            Frm.Close()
        Next
    End Sub

    ''' <summary>Runs Job with a day-first date order, as on a machine set to British dates, or to the
    ''' day-first culture named.</summary>
    Protected Shared Sub DayFirst(ByVal Job As Action, Optional ByVal Name As String = "en-GB")
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(Name)
        Try
            Job()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub
End Class
