Option Strict Off
Option Explicit On

''' <summary>
''' Stand-in for the emulator's port I/O helper, which comes with the emulator and not with this
''' program. It writes the byte at record port + 1 (offset port) of the emulator's port file
''' c:\Arqui\emu8086.io, beside emu8086.hw, in the way the interrupt buttons write theirs.
''' </summary>
Module io
    Public Sub WRITE_IO_BYTE(ByVal lPORT_NUM As Integer, ByVal uByte As Byte)
        Dim emu As Integer
        emu = FreeFile()

        If Dir("c:\Arqui", vbDirectory) = "" Then
            MkDir("c:\Arqui")
        End If

        FileOpen(emu, "c:\Arqui\emu8086.io", OpenMode.Random, OpenAccess.Default, OpenShare.Shared, 1)
        FilePut(emu, uByte, lPORT_NUM + 1)
        FileClose(emu)
    End Sub
End Module
