''' <summary>
''' The program's own build number and version. Both update checks compare the build with the
''' first line of the vendor's version.txt.
''' </summary>
Module updates
    Public current_version As New general_functions.scanastudio_version With {.build = 100, .verstion_str = "1.0.0", .description = "ScanaStudio"}
End Module
