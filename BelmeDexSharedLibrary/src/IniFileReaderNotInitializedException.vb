''' <summary>
''' Exception whose Message always reports an uninitialized IniFileReader, whatever the constructor
''' was given.
''' </summary>
Public Class IniFileReaderNotInitializedException
    Inherits ApplicationException
    Public Overrides ReadOnly Property Message As String
        Get
            Return "The IniFileReader instance has not been properly initialized."
        End Get
    End Property
End Class
