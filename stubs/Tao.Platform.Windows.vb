' Stand-in for Tao.Platform.Windows (user32, gdi32 and WGL), which Linux lacks.
' Same names and signatures as the real package; the work is done over GLX on the X window
' that Mono gives a control as its Handle, so the "device context" is that window id.
Namespace Tao.Platform.Windows

    Public NotInheritable Class User
        Public Shared Function GetDC(ByVal windowHandle As IntPtr) As IntPtr
            ' Returns the window handle itself as the device context, where Win32 GetDC returns a
            ' separate DC handle that must be given back with ReleaseDC.
            Return windowHandle
        End Function
    End Class

    Public NotInheritable Class Gdi
        Public Const PFD_TYPE_RGBA As Integer = 0
        Public Const PFD_MAIN_PLANE As Integer = 0
        Public Const PFD_DOUBLEBUFFER As Integer = 1
        Public Const PFD_DRAW_TO_WINDOW As Integer = 4
        Public Const PFD_SUPPORT_OPENGL As Integer = 32

        <StructLayout(LayoutKind.Sequential)>
        Public Structure PIXELFORMATDESCRIPTOR
            Public nSize As Short
            Public nVersion As Short
            Public dwFlags As Integer
            Public iPixelType As Byte
            Public cColorBits As Byte
            Public cRedBits As Byte
            Public cRedShift As Byte
            Public cGreenBits As Byte
            Public cGreenShift As Byte
            Public cBlueBits As Byte
            Public cBlueShift As Byte
            Public cAlphaBits As Byte
            Public cAlphaShift As Byte
            Public cAccumBits As Byte
            Public cAccumRedBits As Byte
            Public cAccumGreenBits As Byte
            Public cAccumBlueBits As Byte
            Public cAccumAlphaBits As Byte
            Public cDepthBits As Byte
            Public cStencilBits As Byte
            Public cAuxBuffers As Byte
            Public iLayerType As Byte
            Public bReserved As Byte
            Public dwLayerMask As Integer
            Public dwVisibleMask As Integer
            Public dwDamageMask As Integer
        End Structure

        ' The GLX visual that ChoosePixelFormat found; Wgl.wglCreateContext uses it.
        Friend Shared visual As IntPtr

        Public Shared Function ChoosePixelFormat(ByVal deviceContext As IntPtr, ByRef pixelFormatDescriptor As PIXELFORMATDESCRIPTOR) As Integer
            Dim attributes As New List(Of Integer) From {Glx.GLX_RGBA}
            If (pixelFormatDescriptor.dwFlags And PFD_DOUBLEBUFFER) <> 0 Then attributes.Add(Glx.GLX_DOUBLEBUFFER)
            attributes.AddRange({Glx.GLX_DEPTH_SIZE, pixelFormatDescriptor.cDepthBits, 0})
            visual = Glx.glXChooseVisual(Glx.display, Glx.XDefaultScreen(Glx.display), attributes.ToArray())
            ' Returns 1 for any visual found, where Win32 returns the index of the best-matching
            ' format; only the double-buffer flag and depth bits are read.
            Return If(visual = IntPtr.Zero, 0, 1)
        End Function

        Public Shared Function SetPixelFormat(ByVal deviceContext As IntPtr, ByVal pixelFormat As Integer, ByRef pixelFormatDescriptor As PIXELFORMATDESCRIPTOR) As Boolean
            ' Sets nothing, unlike Win32 SetPixelFormat, which fixes the window's format.
            Return pixelFormat <> 0
        End Function

        Public Shared Function SwapBuffers(ByVal deviceContext As IntPtr) As Boolean
            Glx.glXSwapBuffers(Glx.display, deviceContext)
            Return True
        End Function
    End Class

    Public NotInheritable Class Wgl
        Public Shared Function wglCreateContext(ByVal hDc As IntPtr) As IntPtr
            ' Ignores hDc and uses the visual from the latest ChoosePixelFormat.
            Return Glx.glXCreateContext(Glx.display, Gdi.visual, IntPtr.Zero, True)
        End Function

        Public Shared Function wglMakeCurrent(ByVal hDc As IntPtr, ByVal newContext As IntPtr) As Boolean
            Return Glx.glXMakeCurrent(Glx.display, If(newContext = IntPtr.Zero, IntPtr.Zero, hDc), newContext)
        End Function

        Public Shared Function wglDeleteContext(ByVal oldContext As IntPtr) As Boolean
            Glx.glXDestroyContext(Glx.display, oldContext)
            Return True
        End Function
    End Class

    Friend NotInheritable Class Glx
        Public Const GLX_RGBA As Integer = 4
        Public Const GLX_DOUBLEBUFFER As Integer = 5
        Public Const GLX_DEPTH_SIZE As Integer = 12
        Public Shared ReadOnly display As IntPtr = XOpenDisplay(IntPtr.Zero)

        <DllImport("libX11.so.6")> Public Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
        End Function
        <DllImport("libX11.so.6")> Public Shared Function XDefaultScreen(ByVal display As IntPtr) As Integer
        End Function
        <DllImport("libGL.so.1")> Public Shared Function glXChooseVisual(ByVal display As IntPtr, ByVal screen As Integer, ByVal attributes As Integer()) As IntPtr
        End Function
        <DllImport("libGL.so.1")> Public Shared Function glXCreateContext(ByVal display As IntPtr, ByVal visual As IntPtr, ByVal share As IntPtr, ByVal direct As Boolean) As IntPtr
        End Function
        <DllImport("libGL.so.1")> Public Shared Function glXMakeCurrent(ByVal display As IntPtr, ByVal drawable As IntPtr, ByVal context As IntPtr) As Boolean
        End Function
        <DllImport("libGL.so.1")> Public Shared Sub glXSwapBuffers(ByVal display As IntPtr, ByVal drawable As IntPtr)
        End Sub
        <DllImport("libGL.so.1")> Public Shared Sub glXDestroyContext(ByVal display As IntPtr, ByVal context As IntPtr)
        End Sub
    End Class

End Namespace
