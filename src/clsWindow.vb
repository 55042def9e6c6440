''' <summary>
''' Brings a top-level window, found by caption and window class, to the front and makes it visible,
''' restoring it first if it is minimized.
''' </summary>
Public Class clsWindow

    Public Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As Integer) As Integer
    Public Declare Auto Function FindWindow Lib "user32.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Public Declare Function IsIconic Lib "user32.dll" (ByVal hwnd As Integer) As Boolean
    Public Declare Function ShowWindow Lib "user32.dll" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    Public Const SW_RESTORE As Integer = 9
    Public Const SW_SHOW As Integer = 5
    Public Sub FocusWindow(ByVal strWindowCaption As String, ByVal strClassName As String)
        Try
            Dim hwnd As Integer = FindWindow(strClassName, strWindowCaption)

            ' A zero handle means no window matched, so nothing is done.
            If hwnd > 0 Then

                SetForegroundWindow(hwnd)

                ' A minimized window needs SW_RESTORE (9) to get back its size. Otherwise SW_SHOW
                ' (5) shows it in its current state.
                If IsIconic(hwnd) Then
                    ShowWindow(hwnd, SW_RESTORE)
                Else
                    ShowWindow(hwnd, SW_SHOW)
                End If
            End If

        Catch ex As Exception
            ' Failures are shown in a message box rather than raised to the caller.
            MsgBox("Error Selecting Window " & ex.Message)
        End Try
    End Sub

End Class
