''' <summary>
''' Asks whether the Google entries found in the preview period are deleted first: the buttons
''' answer Yes (delete), No (keep them) or Cancel.
''' </summary>
Public Class FormAskDeleteGoogle

End Class
