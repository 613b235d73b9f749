' Declares user32 GetActiveWindow and SetActiveWindow via P/Invoke so managed code can read and
' change the thread's active window.
Imports System.Runtime.InteropServices

Module modFocus

#Region "WINAPI"
    <DllImportAttribute("user32.dll", EntryPoint:="GetActiveWindow", SetLastError:=True)> Public Function GetActiveWindow() As IntPtr
    End Function

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error report why a call failed.
    ''' </summary>
    <DllImportAttribute("user32.dll", EntryPoint:="SetActiveWindow", SetLastError:=True)> Public Function SetActiveWindow(ByVal hWnd As IntPtr) As IntPtr
    End Function

#End Region

End Module
