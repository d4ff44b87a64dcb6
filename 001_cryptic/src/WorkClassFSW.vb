Option Explicit On
Partial Public Class WorkClass
    '===========================================================
    Public Sub StartFSWThread(ByVal index As Integer)
        FSWStartObj(index) = New FSWClass
        FSWStartObj(index).FSWindex = index
        FSWStartThread(index) = New Thread(AddressOf FSWStartObj(index).FSWMethod)
        ' A background thread, so an FSW thread still sleeping in its watch loop does not keep the
        ' process alive.
        FSWStartThread(index).IsBackground = True
        FSWStartThread(index).Start()
    End Sub
End Class
