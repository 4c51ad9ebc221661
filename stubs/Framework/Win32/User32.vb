' Stand-in for the framework's VelmeNex.ZennoRia.Win32 User32 and Kernel32 wrappers that SessionLock
' uses: the hook functions, the message structures it reads and the constants it compares with. There are
' no Windows hooks here, so a thread's hooks are served from its WinForms message loop: a WH_GETMESSAGE hook
' is handed each message the loop takes from the queue (an Application message filter) as the MSG it reads,
' with PM_REMOVE; a WH_CALLWNDPROC hook is handed a WM_ACTIVATE when another form has become active by the
' time the loop goes idle (messages sent straight to a window never pass the loop).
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

        Private Const WH_CALLWNDPROC As Integer = 4
        Private Const WM_ACTIVATE As Integer = 6
        Private Const WA_ACTIVE As Integer = 1
        Private Const HC_ACTION As Integer = 0

        Private NotInheritable Class Hook
            Public Id As IntPtr
            Public Kind As Integer
            Public ThreadId As Integer
            Public Callback As HookCallbackDelegate
        End Class

        ''' <summary>The hooks set, the last one first: the order in which a message passes them.</summary>
        Private Shared ReadOnly _Hooks As New List(Of Hook)
        Private Shared ReadOnly _Filter As New QueueFilter
        Private Shared _LastId As Integer
        Private Shared _ActiveWindow As IntPtr

        Public Shared Function SetWindowsHookEx(ByVal idHook As Integer, ByVal lpfn As HookCallbackDelegate, ByVal hMod As IntPtr, ByVal dwThreadId As Integer) As IntPtr
            If idHook <> WH_GETMESSAGE AndAlso idHook <> WH_CALLWNDPROC Then Throw New NotSupportedException("User32.SetWindowsHookEx: hook type " & idHook & " has no stand-in.")
            If _Hooks.Count = 0 Then
                Application.AddMessageFilter(_Filter)
                AddHandler Application.Idle, AddressOf LoopIdle
            End If
            _LastId += 1
            _Hooks.Insert(0, New Hook With {.Id = New IntPtr(_LastId), .Kind = idHook, .ThreadId = dwThreadId, .Callback = lpfn})
            Return _Hooks(0).Id
        End Function

        ''' <summary>Hands the message on to the next hook of the same kind and thread; 0 after the last one.</summary>
        Public Shared Function CallNextHookEx(ByVal hhk As IntPtr, ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
            Dim current As Integer = _Hooks.FindIndex(Function(h) h.Id = hhk)
            If current < 0 Then Return 0
            Dim nextHook As Hook = _Hooks.Skip(current + 1).FirstOrDefault(Function(h) h.Kind = _Hooks(current).Kind AndAlso h.ThreadId = _Hooks(current).ThreadId)
            Return If(nextHook Is Nothing, 0, nextHook.Callback(nCode, wParam, lParam))
        End Function

        Public Shared Function UnhookWindowsHookEx(ByVal hhk As IntPtr) As Boolean
            If _Hooks.RemoveAll(Function(h) h.Id = hhk) = 0 Then Return False
            If _Hooks.Count = 0 Then
                Application.RemoveMessageFilter(_Filter)
                RemoveHandler Application.Idle, AddressOf LoopIdle
            End If
            Return True
        End Function

        ''' <summary>Calls the first hook of the kind set for this thread, with the structure at lParam.</summary>
        Private Shared Sub CallHooks(ByVal Kind As Integer, ByVal wParam As IntPtr, ByVal Message As Object)
            Dim first As Hook = _Hooks.Find(Function(h) h.Kind = Kind AndAlso h.ThreadId = Kernel32.GetCurrentThreadId())
            If first Is Nothing Then Return
            Dim lParam As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(Runtime.InteropServices.Marshal.SizeOf(Message))
            Try
                Runtime.InteropServices.Marshal.StructureToPtr(Message, lParam, False)
                first.Callback(HC_ACTION, wParam, lParam)
            Finally
                Runtime.InteropServices.Marshal.FreeHGlobal(lParam)
            End Try
        End Sub

        ''' <summary>Hands each message taken from the queue to the WH_GETMESSAGE hooks, stamped with the time and
        ''' the cursor position as it is taken, and lets it go on.</summary>
        Private NotInheritable Class QueueFilter
            Implements IMessageFilter

            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                If IntPtr.Size = 8 Then
                    CallHooks(WH_GETMESSAGE, New IntPtr(PM_REMOVE), New MSG64 With {.hWnd = m.HWnd, .Message = m.Msg, .wParam = m.WParam, .lParam = m.LParam, .Time = Environment.TickCount, .Pt = Control.MousePosition})
                Else
                    CallHooks(WH_GETMESSAGE, New IntPtr(PM_REMOVE), New MSG With {.hWnd = m.HWnd.ToInt32(), .Message = m.Msg, .wParam = m.WParam.ToInt32(), .lParam = m.LParam.ToInt32(), .Time = Environment.TickCount, .Pt = Control.MousePosition})
                End If
                Return False
            End Function
        End Class

        ''' <summary>Hands the WH_CALLWNDPROC hooks a WM_ACTIVATE (wParam 1: sent by this thread) for a newly active form.</summary>
        Private Shared Sub LoopIdle(ByVal sender As Object, ByVal e As EventArgs)
            Dim active As IntPtr = If(Form.ActiveForm?.Handle, IntPtr.Zero)
            If active = _ActiveWindow Then Return
            _ActiveWindow = active
            If active <> IntPtr.Zero Then CallHooks(WH_CALLWNDPROC, New IntPtr(1), New CWPSTRUCT With {.hWnd = active, .Message = WM_ACTIVATE, .wParam = New IntPtr(WA_ACTIVE)})
        End Sub

    End Class

    Public NotInheritable Class Kernel32

        Private Sub New()
        End Sub

        Public Shared Function GetCurrentThreadId() As Integer
            Return System.Threading.Thread.CurrentThread.ManagedThreadId
        End Function

    End Class

End Namespace
