' Declares Win32 functions called through platform invoke. User32 wraps SendMessage, FindWindowEx
' and SetWindowText. Shell32, BrowseInfo, BrowseCallback and IMalloc cover the shell folder-browse
' dialog. BrowseForFolder takes a filled BrowseInfo and returns an item ID list pointer, which
' GetPathFromIdList turns into a path in a buffer the caller supplies. That pointer's memory
' belongs to the shell allocator obtained through GetMalloc. The outer class and both nested
' classes have private constructors, so they only hold shared declarations.
Imports System.Runtime.InteropServices

Friend NotInheritable Class NativeMethods

    Private Sub New()
    End Sub

    Friend NotInheritable Class User32
        ''' <summary>
        ''' Both overloads bind to the same native function; one marshals lParam as a string pointer
        ''' and the other as a plain integer, and CharSet.Auto picks the Unicode variant on Unicode
        ''' systems.
        ''' </summary>
        <DllImportAttribute("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)> _
        Public Shared Function SendMessage(ByVal hWnd As HandleRef, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As String) As IntPtr
        End Function
        <DllImportAttribute("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)> _
        Public Shared Function SendMessage(ByVal hWnd As HandleRef, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
        End Function
        ''' <summary>
        ''' SetLastError lets Marshal.GetLastWin32Error report the cause after a zero handle or
        ''' False result.
        ''' </summary>
        <DllImportAttribute("user32.dll", EntryPoint:="FindWindowEx", SetLastError:=True)> _
        Public Shared Function FindWindowEx(ByVal hWnd1 As HandleRef, ByVal hWnd2 As IntPtr, ByVal lpsz1 As String, ByVal lpsz2 As String) As IntPtr
        End Function
        <DllImportAttribute("user32.dll", EntryPoint:="SetWindowText", SetLastError:=True)> _
        Public Shared Function SetWindowText(ByVal hwnd As IntPtr, ByVal lpString As String) As Boolean
        End Function

        Private Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Sequential layout must match the native browse structure field by field, so the fields must
    ''' not be reordered.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Class BrowseInfo
        Public Owner As IntPtr
        Public Root As IntPtr
        ''' <summary>
        ''' A raw pointer, so the caller must supply a buffer of at least MAX_PATH characters for
        ''' the selected item's display name.
        ''' </summary>
        Public DisplayName As IntPtr
        Public Title As String
        Public Flags As Integer
        ''' <summary>
        ''' The delegate is marshalled as a native function pointer, so the caller must keep it
        ''' referenced until the dialog closes or the garbage collector may reclaim it.
        ''' </summary>
        Public Callback As BrowseCallback
        Public Param As IntPtr
        Public ImageIndex As Integer
    End Class

    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Friend NotInheritable Class Shell32
        <DllImportAttribute("shell32.dll", EntryPoint:="SHBrowseForFolder", CharSet:=CharSet.Auto)> _
        Public Shared Function BrowseForFolder(<InAttribute()> ByVal lbi As BrowseInfo) As IntPtr
        End Function
        <DllImportAttribute("shell32.dll", EntryPoint:="SHGetPathFromIDList", CharSet:=CharSet.Auto)> _
        Public Shared Function GetPathFromIdList(ByVal pidl As IntPtr, ByVal pszPath As IntPtr) As <MarshalAsAttribute(UnmanagedType.Bool)> Boolean
        End Function
        <DllImportAttribute("shell32.dll", EntryPoint:="SHGetSpecialFolderLocation")> _
        Public Shared Function GetSpecialFolderLocation(ByVal hwndOwner As IntPtr, ByVal nFolder As Integer, ByRef pidl As IntPtr) As Integer
        End Function
        <DllImportAttribute("shell32.dll", EntryPoint:="SHGetMalloc")> _
        Public Shared Function GetMalloc(<Out(), MarshalAsAttribute(UnmanagedType.LPArray)> ByVal ppMalloc() As IMalloc) As Integer
        End Function

        Private Sub New()
        End Sub
    End Class

    Public Delegate Function BrowseCallback(ByVal hwnd As IntPtr, ByVal uMsg As Integer, ByVal lParam As IntPtr, ByVal lpData As IntPtr) As Integer

    <ComImportAttribute(), System.Security.SuppressUnmanagedCodeSecurity(), GuidAttribute("00000002-0000-0000-c000-000000000046"), InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IMalloc
        ''' <summary>
        ''' PreserveSig keeps native return values instead of turning failures into exceptions, and
        ''' the member order must follow the native interface layout after IUnknown.
        ''' </summary>
        <PreserveSig()> _
        Function Alloc(ByVal cb As Integer) As IntPtr
        <PreserveSig()> _
        Function Realloc(ByVal pv As IntPtr, ByVal cb As Integer) As IntPtr
        <PreserveSig()> _
        Sub Free(ByVal pv As IntPtr)
        <PreserveSig()> _
        Function GetSize(ByVal pv As IntPtr) As Integer
        <PreserveSig()> _
        Function DidAlloc(ByVal pv As IntPtr) As Integer
        <PreserveSig()> _
        Sub HeapMinimize()
    End Interface

End Class
