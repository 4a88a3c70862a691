' Clears the browser's URL history by creating the system URL history COM object, calling its
' ClearHistory method and then releasing it. The structure and interfaces below are COM interop
' declarations whose member order mirrors the native vtables. The class binds a class ID to them
' so that New creates the native object. IECacheClear is the only routine here that runs its own
' logic; the rest describes layouts and signatures for the interop layer.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

''' <summary>
''' Internet Explorer Cache内のCookieや履歴を削除するためのもの
''' </summary>

''' <remarks>削除といっても「存在しなくなる」わけではありません</remarks>
Module modIECache

    ''' <summary>
    '''  Clear All History(UrlHistoryStg)
    ''' </summary>
    Public Sub IECacheClear()
        ' New on a ComImport class asks COM to create the object registered under the class's
        ' Guid, and it throws if that creation fails.
        Dim objHistory As New UrlHistoryImpl

        objHistory.ClearHistory()

        ' Releasing the runtime callable wrapper at once drops the native reference now instead of
        ' at garbage collection, so objHistory must not be used after this.
        If (Marshal.IsComObject(objHistory)) Then
            Marshal.ReleaseComObject(objHistory)
        End If

    End Sub

#Region "Variable-Structure"
    ''' <summary>
    ''' Mirrors the native record filled by QueryUrl and IEnumSTATURL.Next; field order and types
    ''' fix the marshalled layout, so they must not be reordered or retyped.
    ''' </summary>
    Public Structure STATURL
        ''' <summary>
        ''' Byte size of the record as the native side expects it, normally set from SIZEOF_STATURL
        ''' before the record is passed in.
        ''' </summary>
        Public cbSize As UInteger
        <MarshalAs(UnmanagedType.LPWStr)> Public pwcsUrl As String
        <MarshalAs(UnmanagedType.LPWStr)> Public pwcsTitle As String
        Public ftLastVisited As ComTypes.FILETIME
        Public ftLastUpdated As ComTypes.FILETIME
        Public ftExpires As ComTypes.FILETIME
        Public dwFlags As UInteger
        ''' <summary>
        ''' Shared, so it is not part of the instance layout; it is computed once from the
        ''' marshalled size, where each string field counts as a pointer.
        ''' </summary>
        Public Shared SIZEOF_STATURL As UInteger = CType(Marshal.SizeOf(GetType(STATURL)), UInteger)
    End Structure
#End Region

#Region "interface"

    ''' <summary>
    ''' Member order defines the vtable slots after IUnknown, so adding, removing or reordering
    ''' methods makes calls land on the wrong native method.
    ''' </summary>
    <ComImport, Guid("3C374A41-BAE4-11CF-BF7D-00AA006946EE"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IUrlHistoryStg
        Sub AddUrl(<MarshalAs(UnmanagedType.LPWStr)> pocsUrl As String, <MarshalAs(UnmanagedType.LPWStr)> pocsTitle As String, dwFlags As UInteger)
        Sub DeleteUrl(<MarshalAs(UnmanagedType.LPWStr)> pocsUrl As String, dwFlags As UInteger)
        Sub QueryUrl(<MarshalAs(UnmanagedType.LPWStr)> pocsUrl As String, dwFlags As UInteger, ByRef lpSTATURL As STATURL)
        Sub BindToObject(<MarshalAs(UnmanagedType.LPWStr)> pocsUrl As String, <[In]()> ByRef riid As Guid, <Out(), MarshalAs(UnmanagedType.IUnknown)> _
         ByRef ppvOut As Object)
        Function EnumUrls() As IEnumSTATURL
    End Interface

    ''' <summary>
    ''' .NET does not place inherited members into a derived COM interface's vtable, so the base
    ''' methods are declared again with Shadows, ahead of the two new ones, to keep their slot
    ''' positions.
    ''' </summary>
    <ComImport, Guid("AFA0DC11-C313-11D0-831A-00C04FD5AE38"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
     Public Interface IUrlHistoryStg2
        Inherits IUrlHistoryStg
        Shadows Sub AddUrl(<MarshalAs(UnmanagedType.LPWStr)> pocsUrl As String, <MarshalAs(UnmanagedType.LPWStr)> pocsTitle As String, dwFlags As UInteger)
        Shadows Sub DeleteUrl(<MarshalAs(UnmanagedType.LPWStr)> pocsUrl As String, dwFlags As UInteger)
        Shadows Sub QueryUrl(<MarshalAs(UnmanagedType.LPWStr)> pocsUrl As String, dwFlags As UInteger, ByRef lpSTATURL As STATURL)
        Shadows Sub BindToObject(<MarshalAs(UnmanagedType.LPWStr)> pocsUrl As String, <[In]()> ByRef riid As Guid, <Out(), MarshalAs(UnmanagedType.IUnknown)> _
        ByRef ppvOut As Object)
        Shadows Function EnumUrls() As IEnumSTATURL
        Sub AddUrlAndNotify(<MarshalAs(UnmanagedType.LPWStr)> pocsUrl As String, <MarshalAs(UnmanagedType.LPWStr)> pocsTitle As String, dwFlags As UInteger, <MarshalAs(UnmanagedType.Bool)> fWriteHistory As Boolean, <MarshalAs(UnmanagedType.IUnknown)> poctNotify As Object, <MarshalAs(UnmanagedType.IUnknown)> _
         punkISFolder As Object)
        ''' <summary>
        ''' The method IECacheClear depends on; it must stay last, in its slot after
        ''' AddUrlAndNotify.
        ''' </summary>
        Sub ClearHistory()
    End Interface

    <ComImport, Guid("3C374A42-BAE4-11CF-BF7D-00AA006946EE"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IEnumSTATURL
        ''' <summary>
        ''' PreserveSig returns the HRESULT instead of throwing, so a caller can tell 0 from other
        ''' success codes at the end of the list; pceltFetched reports how many records were filled.
        ''' </summary>
        <PreserveSig()> Function [Next](celt As UInteger, <Out()> ByRef rgelt As STATURL, <Out()> ByRef pceltFetched As UInteger) As UInteger
        Sub Skip(celt As UInteger)
        Sub Reset()
        Sub Clone(<Out()> ByRef ppenum As IEnumSTATURL)
        Sub SetFilter(<MarshalAs(UnmanagedType.LPWStr)> poszFilter As String, dwFlags As UInteger)
    End Interface

#End Region


    ''' <summary>
    ''' The Guid here is a class ID, not an interface ID; with ComImport the runtime creates the
    ''' native object and sends interface calls to it, so the empty bodies below do not supply the
    ''' behavior.
    ''' </summary>
    <ComImport(), Guid("3C374A40-BAE4-11CF-BF7D-00AA006946EE")> _
    Public Class UrlHistoryImpl
        Implements IUrlHistoryStg2
        ' Methods
        Public Sub AddUrl(pocsUrl As String, pocsTitle As String, dwFlags As UInteger) Implements IUrlHistoryStg2.AddUrl, IUrlHistoryStg.AddUrl
        End Sub

        Public Sub BindToObject(pocsUrl As String, ByRef riid As Guid, ByRef ppvOut As Object) Implements IUrlHistoryStg2.BindToObject, IUrlHistoryStg.BindToObject
        End Sub

        Public Sub DeleteUrl(pocsUrl As String, dwFlags As UInteger) Implements IUrlHistoryStg2.DeleteUrl, IUrlHistoryStg.DeleteUrl
        End Sub

        Public Function EnumUrls() As IEnumSTATURL Implements IUrlHistoryStg2.EnumUrls, IUrlHistoryStg.EnumUrls
        End Function

        Public Sub QueryUrl(pocsUrl As String, dwFlags As UInteger, ByRef lpSTATURL As STATURL) Implements IUrlHistoryStg2.QueryUrl, IUrlHistoryStg.QueryUrl
        End Sub

        Public Sub AddUrlAndNotify(pocsUrl As String, pocsTitle As String, dwFlags As UInteger, fWriteHistory As Boolean, poctNotify As Object, punkISFolder As Object) Implements IUrlHistoryStg2.AddUrlAndNotify
        End Sub

        ''' <summary>
        ''' Reached from IECacheClear; the native object performs the clearing.
        ''' </summary>
        Public Sub ClearHistory() Implements IUrlHistoryStg2.ClearHistory
        End Sub

    End Class

End Module
