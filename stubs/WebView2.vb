' Stand-in for Microsoft.Web.WebView2.WinForms.WebView2 (a renderer). The NuGet package paints
' through user32 and starts through a Windows-only loader, so it cannot run under Mono. This
' control keeps what Source points at and shows that file's text read-only, so a person sees
' what the program handed to the renderer. Only the members the program uses are here.
Imports System.ComponentModel
Imports System.IO

Namespace Global.Microsoft.Web.WebView2.WinForms

    Public Class WebView2
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly PvText As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
        Private PvSource As Uri

        Public Sub New()
            Controls.Add(PvText)
        End Sub

        Public Property AllowExternalDrop As Boolean
        Public Property CreationProperties As Object
        Public Property DefaultBackgroundColor As Color
        Public Property ZoomFactor As Double = 1.0

        Public Property Source As Uri
            Get
                Return PvSource
            End Get
            Set(value As Uri)
                PvSource = value
                Reload()
            End Set
        End Property

        Public Sub Reload()
            PvText.Text = ""
            If PvSource IsNot Nothing AndAlso PvSource.IsFile AndAlso File.Exists(PvSource.LocalPath) Then
                PvText.Text = File.ReadAllText(PvSource.LocalPath)
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
