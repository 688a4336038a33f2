' Listens on frmmain's window for drives that arrive or leave.
Public Class clsdevice
    Inherits NativeWindow

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' WM_DEVICECHANGE with DBT_DEVICEARRIVAL or DBT_DEVICEREMOVECOMPLETE; lParam points to
        ' DEV_BROADCAST_VOLUME: size, devicetype (2 = volume), reserved, unitmask (bit 0 = A:).
        If m.Msg = &H219 AndAlso (m.WParam.ToInt32 = &H8000 Or m.WParam.ToInt32 = &H8004) AndAlso Runtime.InteropServices.Marshal.ReadInt32(m.LParam, 4) = 2 Then
            Dim iMask As Integer = Runtime.InteropServices.Marshal.ReadInt32(m.LParam, 12)
            Dim i As Integer
            ' Takes the lowest set bit as the drive, so when the mask names several drives only
            ' the first letter is handled; mask 16 (binary 10000) stops with i = 4, and Chr(65 +
            ' 4) & ":\" gives "E:\".
            Do While (iMask >> i And 1) = 0
                i += 1
            Loop
            Dim sDrive As String = Chr(65 + i) & ":\"
            If m.WParam.ToInt32 = &H8000 Then
                jLog("Drive Inserted: " & sDrive)
                If DevNotify Then MsgBalloon("Drive " & sDrive & " has been inserted", "Device Notification", ToolTipIcon.Info)
                ' With protection on, the drive is cleaned first and then kept on frmmain with
                ' OnScan set, so the balloon's "Click here" can later hand that drive to the
                ' scanner.
                If cProtect Then
                    Dim iThreats As Integer = CleanDrive(sDrive)
                    frmmain.ScanDrive = sDrive
                    frmmain.OnScan = True
                    MsgBalloon(iThreats & " threat(s) removed from " & sDrive & vbCrLf & "Click here to scan the drive.", "Drive " & sDrive & " Protected", ToolTipIcon.Info)
                End If
            Else
                jLog("Drive Removed: " & sDrive)
                If DevNotify Then MsgBalloon("Drive " & sDrive & " has been removed", "Device Notification", ToolTipIcon.Info)
            End If
        End If
        ' Every message, handled or not, still reaches the base handler.
        MyBase.WndProc(m)
    End Sub
End Class
