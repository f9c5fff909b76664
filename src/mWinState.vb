' Stores a form's normal-window left, top, width and height as settings keyed by the form's Name
' plus a suffix, scaled by 15, and reads them back divided by 15. SaveWindowState writes the four
' values. The Get routines read them, clamp each to the primary screen, and fall back to the
' form's current geometry or a centred position when no value is stored. Option Strict Off lets
' the string from GetSetting convert implicitly to Single. A non-numeric stored value throws,
' which is caught.
Option Strict Off
Option Explicit On

Module mWinState
    Const DEFAULT_min_width As Integer = 1500
    Const DEFAULT_min_height As Integer = 1500
    Public Const sTitleA As String = "emu8086"

    Public Sub SaveWindowState(ByRef frm As frmInterrupt)
        Try

            Dim sName As String = ""
            sName = frm.Name


            ' Minimized and maximized geometry is skipped, so the stored values always describe
            ' the normal window that the Get routines restore.
            If frm.WindowState <> FormWindowState.Minimized And frm.WindowState <> FormWindowState.Maximized Then

                SaveSetting(sTitleA, "WinStates", sName & "_LEFT", frm.Left * 15)
                SaveSetting(sTitleA, "WinStates", sName & "_TOP", frm.Top * 15)
                SaveSetting(sTitleA, "WinStates", sName & "_WIDTH", frm.Width * 15)
                SaveSetting(sTitleA, "WinStates", sName & "_HEIGHT", frm.Height * 15)
            End If
        Catch ex As Exception
            ' Errors are only logged, and settings already written before the failure stay
            ' written.
            Debug.WriteLine("SaveWindowState: " + ex.Message)
        End Try
    End Sub

    Public Sub GetWindowPos_CENTER_BY_DEFAULT(ByRef frm As Form)

        Try

            Dim sName As String = ""
            Dim sinPos As Single
            sName = frm.Name

            ' The default centres the form. Example: a screen 1920 wide and a form 800 wide give
            ' 14400 - 6000 = 8400, so Left becomes 560.
            sinPos = GetSetting(sTitleA, "WinStates", sName & "_LEFT", CStr(Screen.PrimaryScreen.Bounds.Width * 15 / 2 - frm.Width * 15 / 2))
            ' Negative values snap to 0. Values beyond screen width*15 - 1500 put the form 100
            ' pixels from the right edge. With a 1920 screen the limit is 27300, so a stored 28000
            ' gives Left 1820.
            If sinPos < 0 Then
                frm.Left = 0

            ElseIf sinPos > Screen.PrimaryScreen.Bounds.Width * 15 - DEFAULT_min_width Then
                frm.Left = Screen.PrimaryScreen.Bounds.Width - 100
            Else
                frm.Left = sinPos / 15

            End If
            sinPos = GetSetting(sTitleA, "WinStates", sName & "_TOP", CStr(Screen.PrimaryScreen.Bounds.Height * 15 / 2 - frm.Height * 15 / 2))
            If sinPos < 0 Then
                frm.Top = 0
            ElseIf sinPos > Screen.PrimaryScreen.Bounds.Height * 15 - DEFAULT_min_height Then
                frm.Top = Screen.PrimaryScreen.Bounds.Height - 100
            Else
                frm.Top = sinPos / 15
            End If


        Catch ex As Exception
            Debug.WriteLine("GetWindowState: " + ex.Message)
        End Try

    End Sub
    Public Sub GetWindowPos(ByRef frm As frmInterrupt)

        Try

            Dim sName As String = ""
            Dim sinPos As Single
            sName = frm.Name


            ' Defaulting to the current position leaves the form where it is when no key exists.
            sinPos = GetSetting(sTitleA, "WinStates", sName & "_LEFT", CStr(frm.Left * 15))
            If sinPos < 0 Then

                frm.Left = 0
            ElseIf sinPos > Screen.PrimaryScreen.Bounds.Width * 15 - DEFAULT_min_width Then
                frm.Left = Screen.PrimaryScreen.Bounds.Width - 100
            Else
                frm.Left = sinPos / 15

            End If
            sinPos = GetSetting(sTitleA, "WinStates", sName & "_TOP", CStr(frm.Top * 15))
            If sinPos < 0 Then
                frm.Top = 0
            ElseIf sinPos > Screen.PrimaryScreen.Bounds.Height * 15 - DEFAULT_min_height Then
                frm.Top = Screen.PrimaryScreen.Bounds.Height - 100
            Else
                frm.Top = sinPos / 15
            End If


        Catch ex As Exception
            Debug.WriteLine("GetWindowState: " + ex.Message)
        End Try

    End Sub
    Public Sub GetWindowSize(ByRef frm As Form, Optional ByRef sinMIN_WIDTH As Single = 0, Optional ByRef sinMIN_HEIGHT As Single = 0)

        Try

            ' The caller's minimums are raised to at least 1500 scaled units, which is 100 pixels
            ' after dividing by 15. Being ByRef, the raised values flow back to the caller.
            If sinMIN_WIDTH < DEFAULT_min_width Then sinMIN_WIDTH = DEFAULT_min_width
            If sinMIN_HEIGHT < DEFAULT_min_height Then sinMIN_HEIGHT = DEFAULT_min_height

            Dim sName As String = ""
            Dim sinPos As Single
            sName = frm.Name


            sinPos = GetSetting(sTitleA, "WinStates", sName & "_WIDTH", CStr(frm.Width * 15))
            If sinPos < sinMIN_WIDTH Then
                frm.Width = sinMIN_WIDTH / 15
            ElseIf sinPos > Screen.PrimaryScreen.Bounds.Width * 15 - DEFAULT_min_width \ 15 Then
                frm.Width = Screen.PrimaryScreen.Bounds.Width - 7
            Else
                frm.Width = sinPos / 15
            End If


            sinPos = GetSetting(sTitleA, "WinStates", sName & "_HEIGHT", CStr(frm.Height * 15))
            If sinPos < sinMIN_HEIGHT Then
                frm.Height = sinMIN_HEIGHT / 15
            ElseIf sinPos > Screen.PrimaryScreen.Bounds.Height * 15 - DEFAULT_min_height \ 3 Then
                frm.Height = Screen.PrimaryScreen.Bounds.Height - 33
            Else
                frm.Height = sinPos / 15
            End If


        Catch ex As Exception
            Debug.WriteLine("GetWindowState: " + ex.Message)
        End Try

    End Sub
End Module
