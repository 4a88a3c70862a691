' Stand-in for Internet Explorer's automation object (there is no Internet Explorer and no COM here):
' CreateObject("InternetExplorer.Application") finds this class by its ProgId in the program's folder.
' It has only the members the program calls; it shows no window.
Namespace Mono.WebKit
    <Runtime.InteropServices.ProgId("InternetExplorer.Application")>
    Public Class InternetExplorer
        Inherits Browser

        Public Property Visible As Boolean
        Public ReadOnly Property Busy As Boolean

        ' 4 (complete) once a page is loaded.
        Public ReadOnly Property ReadyState As Integer
            Get
                Return If(Page Is Nothing, 0, 4)
            End Get
        End Property

        Public ReadOnly Property Document As Document
            Get
                Return Page
            End Get
        End Property

        Public Sub Navigate(ByVal url As String)
            Fetch(url)
        End Sub

        Public Sub Quit()
            Page = Nothing
        End Sub

        Protected Overrides Sub Open(ByVal url As String, ByVal post As String)
            Fetch(url, post)
        End Sub
    End Class
End Namespace
