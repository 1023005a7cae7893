' Holds one shared RFIDReader instance for the whole program.
Imports Agrident

Module modRfidReader

    Public myRfidReader As New RFIDReader()

End Module
