' Stand-in for the licensing library behind Licensing.AppState, which is not available here.
' It always answers unlicensed and expired; nothing in the program gates on it.
Namespace Licensing
Public Class AppState
    Public Shared bConsoleApp As Boolean = False
    Public Shared bConsoleAppExprd As Boolean = True
End Class
End Namespace
