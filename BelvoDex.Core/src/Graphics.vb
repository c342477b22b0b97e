Imports System.Security.Permissions
Imports Microsoft.VisualBasic

''' <summary>
''' Class containing Graphics-related Helper Methods
''' </summary>
Public Class Graphics

    ''' <summary>
    ''' Win32 GDI Constant
    ''' </summary>
    Friend Const BITSPIXEL As Integer = 12

    ''' <summary>
    ''' The Win32 API GetDeviceCaps function
    ''' </summary>
    ''' <param name="hDC">[IN] A handle to the DC</param>
    ''' <param name="nIndex">[IN] Specifies the item to return</param>
    ''' <returns>The requested value for the device</returns>
    Private Declare Auto Function GetDeviceCaps Lib "gdi32" _
       (ByVal hDC As IntPtr, _
        ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' Gets the current color depth on the primary window 
    ''' </summary>
    ''' <returns>Enum of BitDepths</returns>
    ''' <exception cref="Graphics.GraphicsException"></exception>
    ''' <remarks>For Windows 7-Edition we should return more or less always BitDepth.bit32. Windows XP compatible, the method can also return BitDepth.Bit16.</remarks>
    Public Shared Function GetColorDepth() As Graphics.BitDepth
        Dim pmSecurity As SecurityPermission
        Dim GDIHandle As IntPtr = IntPtr.Zero

        Try
            pmSecurity = New _
            SecurityPermission(SecurityPermissionFlag.UnmanagedCode)
            ' Assert lets the GDI call below run even when callers up the stack lack unmanaged
            ' code permission. The assertion lasts until this method returns.
            pmSecurity.Assert()

            ' FromHwnd with IntPtr.Zero gives a Graphics object for the whole screen, so the depth
            ' is read from the display.
            Using PrimaryWindow As System.Drawing.Graphics = _
            System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
                'Get the Device Context from the window 
                GDIHandle = PrimaryWindow.GetHdc
                Try
                    If (GDIHandle <> IntPtr.Zero) Then
                        ' The raw bit count is returned unchanged, so a value such as 8 gives a
                        ' BitDepth with no named member.
                        GetColorDepth = GetDeviceCaps(GDIHandle, BITSPIXEL)
                        ' The Finally block still runs after Exit Function, so the handle is
                        ' released before the method returns. When no handle is obtained, the
                        ' result is 0.
                        Exit Function
                    End If
                Finally
                    'Don't leak the Device Context! 
                    If (GDIHandle <> IntPtr.Zero) Then _
                        PrimaryWindow.ReleaseHdc(GDIHandle)
                End Try
            End Using
        Catch ex As Exception
            ' Any failure, including the Assert, reaches callers only as a GraphicsException.
            Throw New GraphicsException("An error occured while trying to get Screen color depth", ex)
        End Try
    End Function

    ''' <summary>
    ''' Custom Exception for Graphics Error
    ''' </summary>
    Public Class GraphicsException
        Inherits System.Exception

        Public Sub New(ByVal message As String, ByVal InnerException As System.Exception)
            MyBase.New(message, InnerException)
        End Sub
    End Class

    ''' <summary>
    ''' Enumerator for possible Bit-Depths
    ''' </summary>
    Public Enum BitDepth
        ''' <summary>
        ''' Each value equals the bits per pixel that GetDeviceCaps reports, so a result converts
        ''' directly to a member.
        ''' </summary>
        Bit4 = 4
        Bit16 = 16
        Bit24 = 24
        bit32 = 32
    End Enum
End Class
