Imports System.Web
Imports System.Web.SessionState

''' <summary>
''' ASP.NET makes instances of this class itself and calls the Application_ and Session_ handlers by
''' their names, so each of them takes effect without a Handles clause.
''' </summary>
Public Class [Global]
    Inherits System.Web.HttpApplication

    Private components As System.ComponentModel.Container

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Public Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

End Class
