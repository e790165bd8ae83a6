Imports System.Reflection

''' <summary>
''' Brings user input to a control the way Windows Forms does, through its protected On... method,
''' reads back what a control paints, and hosts controls on a shown form where Load and focus need
''' one.
''' </summary>
Module UI

    Sub Fire(ByVal oControl As Object, ByVal sMethod As String, ByVal e As EventArgs)
        oControl.GetType().GetMethod(sMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oControl, New Object() {e})
    End Sub

    Function Left(Optional ByVal x As Integer = 5, Optional ByVal y As Integer = 5) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    Function Child(Of T As Control)(ByVal oParent As Control, ByVal sName As String) As T
        Return CType(oParent.Controls.Find(sName, True)(0), T)
    End Function

    Function Pixel(ByVal oControl As Control, ByVal x As Integer, ByVal y As Integer) As Color
        Using bmp As New Bitmap(oControl.Width, oControl.Height)
            oControl.DrawToBitmap(bmp, New Rectangle(0, 0, oControl.Width, oControl.Height))
            Return bmp.GetPixel(x, y)
        End Using
    End Function

    Function Host(ByVal ParamArray oControls() As Control) As Form
        Dim oForm As New Form With {.Width = 1400, .Height = 900, .StartPosition = FormStartPosition.Manual, .Location = New Point(0, 0)}
        oForm.Controls.AddRange(oControls)
        oForm.Show()
        Application.DoEvents()
        Return oForm
    End Function

End Module
