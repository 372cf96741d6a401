''' <summary>
''' Empty here; the Shown handler maps its ShowDialog result to a time window.
''' </summary>
Public Class FTP_Cleanup_Timechoice

End Class
