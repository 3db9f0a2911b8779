' Stand-in: Mono's System.Windows.Forms has no Control.DeviceDpi, so frmCSheet.WndProc would
' fail with MissingMethodException. This reads the form's DPI from its Graphics instead.
Partial Public Class frmCSheet
    ''' <summary>フォームの DPI</summary>
    Private Shadows ReadOnly Property DeviceDpi As Integer
        Get
            Using g As Graphics = CreateGraphics()
                Return CInt(g.DpiX)
            End Using
        End Get
    End Property
End Class
