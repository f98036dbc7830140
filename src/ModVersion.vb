''' <summary>
''' Holds the application version number as one shared constant.
''' </summary>
Module ModVersion
    Public Const GC_VerNo As String = "1.0.0"
End Module
