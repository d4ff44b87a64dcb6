' The globals that the files of both programs use; 002_decrypticquick compiles this file too,
' so both programs make the same IV (Pkey) from Cryptic_Version.
Module Globals
    Public textConverter As New ASCIIEncoding
    Public ArgInFile As String = ""
    Public Ekey, Dkey, Tkey, Pkey, Skey As Byte()
    Public TerminateMe As Boolean = False
    Public Const RegOutKey As String = "Cr7pt1cD0ngleK3y"
    Public Const Code_Name As String = "It's Cryptic "
    Public Const Code_Version As String = "Version "
    ' 16 characters: the IV of both programs is made from it.
    Public Const Cryptic_Version As String = "1.0.0.0 (build1)"
End Module
