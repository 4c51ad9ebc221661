' Stand-in for the framework's VelmeNex.ZennoRia.Win32 User32 and Kernel32 wrappers that SessionLock
' uses: the hook functions, the message structures it reads and the constants it compares with.
Namespace VelmeNex.ZennoRia.Win32

    Public NotInheritable Class User32

        Private Sub New()
        End Sub

        Public Delegate Function HookCallbackDelegate(ByVal Code As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer

        Public Const WH_GETMESSAGE As Integer = 3
        Public Const PM_REMOVE As Integer = 1
        Public Const WM_KEYDOWN As Integer = &H100
        Public Const WM_KEYUP As Integer = &H101
        Public Const WM_MOUSEMOVE As Integer = &H200
        Public Const WM_LBUTTONDOWN As Integer = &H201
        Public Const WM_RBUTTONDOWN As Integer = &H204
        Public Const WM_MBUTTONDOWN As Integer = &H207
        Public Const WM_MOUSEWHEEL As Integer = &H20A

        ''' <summary>A message as a 32-bit process lays it out.</summary>
        <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)>
        Public Structure MSG
            Public hWnd As Integer
            Public Message As Integer
            Public wParam As Integer
            Public lParam As Integer
            Public Time As Integer
            Public Pt As System.Drawing.Point
        End Structure

        ''' <summary>A message as a 64-bit process lays it out.</summary>
        <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)>
        Public Structure MSG64
            Public hWnd As IntPtr
            Public Message As Integer
            Public wParam As IntPtr
            Public lParam As IntPtr
            Public Time As Integer
            Public Pt As System.Drawing.Point
        End Structure

        <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)>
        Public Structure CWPSTRUCT
            Public lParam As IntPtr
            Public wParam As IntPtr
            Public Message As Integer
            Public hWnd As IntPtr
        End Structure

        Private Shared Function NotYet(ByVal What As String) As NotImplementedException
            Return New NotImplementedException("User32." & What & ": the message-filter stand-in for Windows hooks is issue 8.")
        End Function

        Public Shared Function SetWindowsHookEx(ByVal idHook As Integer, ByVal lpfn As HookCallbackDelegate, ByVal hMod As IntPtr, ByVal dwThreadId As Integer) As IntPtr
            Throw NotYet("SetWindowsHookEx")
        End Function

        Public Shared Function CallNextHookEx(ByVal hhk As IntPtr, ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
            Throw NotYet("CallNextHookEx")
        End Function

        Public Shared Function UnhookWindowsHookEx(ByVal hhk As IntPtr) As Boolean
            Throw NotYet("UnhookWindowsHookEx")
        End Function

    End Class

    Public NotInheritable Class Kernel32

        Private Sub New()
        End Sub

        Public Shared Function GetCurrentThreadId() As Integer
            Return System.Threading.Thread.CurrentThread.ManagedThreadId
        End Function

    End Class

End Namespace
