' Captures the whole screen, the foreground window or a given area into 24-bit bitmaps with
' Graphics.CopyFromScreen, and stamps text onto a bitmap. ShotScreen and ShotActiveWin work out
' the area and pass it to ShotScreenPart. On any exception they show it in a message box and
' return the 1x1 bitmap from emptybitmap.
Imports System.Drawing

Public Class ScreenShoter

    Private Declare Function GetForegroundWindow Lib "user32" () As IntPtr

    Private Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpRect As Rectangle) As Integer

    Public Shared Function ShotScreen() As Bitmap
        Try
            Dim origin As New Point(0, 0)
            Dim size As Rectangle
            size = Screen.GetBounds(origin)
            Return ShotScreenPart(size.Width, size.Height)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return emptybitmap()
        End Try
    End Function

    Public Shared Function ShotActiveWin() As Bitmap
        Try
            Dim location As New Rectangle
            ' GetWindowRect writes left, top, right and bottom into the Rectangle's X, Y, Width
            ' and Height fields, so the size is found by subtraction: a window from (100, 50) to
            ' (500, 350) gives 400 by 300. A zero return falls back to the whole screen.
            If GetWindowRect(GetForegroundWindow, location) > 0 Then
                Return ShotScreenPart(location.Size.Width - location.Left, location.Size.Height - location.Top, location.Left, location.Top)
            Else
                'Win2000_Pro et ++ uniquement
                Return ShotScreen()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return emptybitmap()
        End Try
    End Function

    Public Shared Function ShotScreenPart(ByVal nwidth As Integer, ByVal nheight As Integer, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0) As Bitmap
        ' A zero width or height becomes a 1x1 capture, because a Bitmap cannot have a zero
        ' dimension.
        If nwidth = 0 Or nheight = 0 Then nwidth = 1 : nheight = 1
        Dim curshot As New Bitmap(nwidth, nheight, Imaging.PixelFormat.Format24bppRgb)
        Dim sg As Graphics
        ' Copies the screen at (x, y) into the bitmap at its origin.
        sg = Graphics.FromImage(curshot)
        sg.CopyFromScreen(x, y, 0, 0, curshot.Size)
        sg.Dispose()
        Return curshot
    End Function

    Public Shared Function emptybitmap() As Bitmap
        Return New Bitmap(1, 1)
    End Function

    ''' <summary>
    ''' Draws in 16-point Arial at (x, y) on the bitmap passed in, and returns that same instance.
    ''' </summary>
    Public Shared Function TagShoot(ByVal curshot As Bitmap, ByVal tag As String, ByVal x As Single, ByVal y As Single, ByVal txtcolor As Color) As Bitmap
        Dim g As Graphics
        Dim txtfont As Font
        Dim txtbrush As SolidBrush
        g = Graphics.FromImage(curshot)
        txtfont = New Font("Arial", 16)
        txtbrush = New SolidBrush(txtcolor)
        g.DrawString(tag, txtfont, txtbrush, x, y)
        g.Flush()
        g.Dispose() : txtfont.Dispose() : txtbrush.Dispose()
        Return curshot
    End Function
End Class
