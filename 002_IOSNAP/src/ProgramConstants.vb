''' <summary>
''' Holds the program version and data version as compile-time string constants.
''' </summary>
Public Class ProgramConstants
    Public Const PROGRAM_VERSION As String = "1.0.0"
    Public Const DATA_VERSION As String = "1.0.2012.1"
End Class
