' Stand-in for Tao.FreeGlut's text drawing: Debian's binding hands Linux freeglut the Windows
' font ids, which it does not know. Same names and signatures as the real package; the fonts
' are the addresses of freeglut's own glutBitmap* symbols, and the calls go to freeglut.
Namespace Tao.FreeGlut

    Public NotInheritable Class Glut
        Private Const LIBRARY As String = "libglut.so.3.12"
        Private Shared ReadOnly library_handle As IntPtr = dlopen(LIBRARY, 2)
        Public Shared ReadOnly GLUT_BITMAP_9_BY_15 As IntPtr = dlsym(library_handle, "glutBitmap9By15")
        Public Shared ReadOnly GLUT_BITMAP_HELVETICA_10 As IntPtr = dlsym(library_handle, "glutBitmapHelvetica10")
        Public Shared ReadOnly GLUT_BITMAP_HELVETICA_12 As IntPtr = dlsym(library_handle, "glutBitmapHelvetica12")
        Public Shared ReadOnly GLUT_BITMAP_HELVETICA_18 As IntPtr = dlsym(library_handle, "glutBitmapHelvetica18")

        Public Shared Sub glutInit()
            glutInit(1, {"ScanaStudio"})
        End Sub

        <DllImport(LIBRARY)> Public Shared Sub glutInit(ByRef argcp As Integer, ByVal argv As String())
        End Sub
        <DllImport(LIBRARY)> Public Shared Sub glutBitmapCharacter(ByVal font As IntPtr, ByVal character As Integer)
        End Sub
        <DllImport(LIBRARY)> Public Shared Function glutBitmapLength(ByVal font As IntPtr, ByVal text As String) As Integer
        End Function

        <DllImport("libdl.so.2")> Private Shared Function dlopen(ByVal file As String, ByVal mode As Integer) As IntPtr
        End Function
        <DllImport("libdl.so.2")> Private Shared Function dlsym(ByVal handle As IntPtr, ByVal name As String) As IntPtr
        End Function
    End Class

End Namespace
