' Stand-in for the ASP.NET mobile controls (System.Web.Mobile.dll, empty on Mono), with only what
' MobileWebApplication's page and markup use, built on the Web Forms controls: a MobilePage holds
' several Forms of which only the active one renders; ActiveForm is kept in the page's view state
' across postbacks, and setting it raises that form's Activate. The validator renders its message
' only when its check failed.
Public Class MobilePage
    Inherits Page

    Public Property ActiveForm() As Form
        Get
            If ViewState("ActiveForm") Is Nothing Then Return Controls.OfType(Of Form)().First()
            Return CType(FindControl(CStr(ViewState("ActiveForm"))), Form)
        End Get
        Set(ByVal Value As Form)
            ViewState("ActiveForm") = Value.ID
            Value.OnActivate()
        End Set
    End Property
End Class

Public Class Form
    Inherits HtmlControls.HtmlForm

    Public Event Activate As EventHandler

    Friend Sub OnActivate()
        RaiseEvent Activate(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        If CType(Page, MobilePage).ActiveForm Is Me Then MyBase.Render(writer)
    End Sub
End Class

Public Class Label
    Inherits WebControls.Label
End Class

Public Class TextBox
    Inherits WebControls.TextBox
End Class

Public Class Command
    Inherits WebControls.Button
End Class

Public Class SelectionList
    Inherits WebControls.RadioButtonList
End Class

Public Class RequiredFieldValidator
    Inherits WebControls.RequiredFieldValidator

    Public Sub New()
        EnableClientScript = False
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        If Not IsValid Then MyBase.Render(writer)
    End Sub
End Class
