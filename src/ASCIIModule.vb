''' <summary>
''' The protocol's control characters under the names frmMFMEraseMemory uses; the values are
''' those of genumCC.
''' </summary>
Module ASCIIModule

    Friend Enum ASCIITranslation As Byte
        STX = genumCC.STX
        ETX = genumCC.ETX
        ACK = genumCC.ACK
        NAK = genumCC.NAK
        CAN = genumCC.CAN
    End Enum

End Module
