' Declares clipboard and enhanced-metafile functions from user32 and gdi32. Also supplies
' MinSizeFix, to which a form passes its window messages so that an MDI child keeps its
' MinimumSize and MaximumSize while the user resizes it.
Imports System.Runtime.InteropServices

Module Win32
    Private Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure

    ''' <summary>
    ''' Field order mirrors the native structure read from and written to lParam, so fields must not
    ''' be reordered or retyped.
    ''' </summary>
    Private Structure MINMAXINFO
        Dim ptReserved As POINTAPI
        Dim ptMaxSize As POINTAPI
        Dim ptMaxPosition As POINTAPI
        Dim ptMinTrackSize As POINTAPI
        Dim ptMaxTrackSize As POINTAPI
    End Structure

    Private Const WM_GETMINMAXINFO As Integer = &H24

    Declare Function OpenClipboard Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Declare Function EmptyClipboard Lib "user32.dll" () As Boolean
    Declare Function SetClipboardData Lib "user32.dll" (ByVal uFormat As Integer, ByVal hMem As IntPtr) As IntPtr
    Declare Function CloseClipboard Lib "user32.dll" () As Boolean
    Declare Function DeleteEnhMetaFile Lib "gdi32.dll" (ByVal hemfSrc As IntPtr) As Boolean

    Public Sub MinSizeFix(ByVal fm As Form, ByRef m As System.Windows.Forms.Message)
        If (fm.IsMdiChild And m.Msg = WM_GETMINMAXINFO) Then
            Dim mmi As MINMAXINFO = CType(m.GetLParam(GetType(MINMAXINFO)), MINMAXINFO)
            With mmi
                .ptMinTrackSize.x = fm.MinimumSize.Width
                .ptMinTrackSize.y = fm.MinimumSize.Height
                ' A zero MaximumSize width or height means no limit that way, so the system
                ' maximum stays.
                If fm.MaximumSize.Width <> 0 Then .ptMaxTrackSize.x = fm.MaximumSize.Width
                If fm.MaximumSize.Height <> 0 Then .ptMaxTrackSize.y = fm.MaximumSize.Height
            End With
            ' Writes the edited structure back into the system's buffer; without this the limits
            ' set above would have no effect.
            Marshal.StructureToPtr(mmi, m.LParam, True)
        End If
    End Sub

End Module
