Imports Tao.Platform.Windows

''' <summary>
''' Creates the GL rendering context that draws on the waveform view's device context, and
''' deletes it. The module keeps the context, so reinit_gl can delete it and enable again on the
''' same DC.
''' </summary>
Module OpenGL
    Private hRC As IntPtr

    Public Sub EnableOpenGL(ByVal hDC As IntPtr)
        Dim pfd As New Gdi.PIXELFORMATDESCRIPTOR
        pfd.nSize = CShort(Runtime.InteropServices.Marshal.SizeOf(pfd))
        pfd.nVersion = 1
        pfd.dwFlags = Gdi.PFD_DRAW_TO_WINDOW Or Gdi.PFD_SUPPORT_OPENGL Or Gdi.PFD_DOUBLEBUFFER
        pfd.iPixelType = Gdi.PFD_TYPE_RGBA
        pfd.cColorBits = 24
        pfd.cDepthBits = 24
        pfd.iLayerType = Gdi.PFD_MAIN_PLANE
        Gdi.SetPixelFormat(hDC, Gdi.ChoosePixelFormat(hDC, pfd), pfd)
        hRC = Wgl.wglCreateContext(hDC)
        Wgl.wglMakeCurrent(hDC, hRC)
    End Sub

    Public Sub DisableOpenGL()
        Wgl.wglMakeCurrent(IntPtr.Zero, IntPtr.Zero)
        Wgl.wglDeleteContext(hRC)
    End Sub
End Module
