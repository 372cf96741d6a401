''' <summary>
''' Licence dialog shown by Main_Load until the terms have been accepted once: accepting returns
''' OK, declining returns Cancel and the program closes.
''' </summary>
Public Class Lizenzbestimmung

End Class
