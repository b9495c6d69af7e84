' Stands in for the FlexCell grid control, which no registry serves: a plain control
' that holds only the properties that form Test sets and draws nothing of its own.
Public Class Grid
    Inherits System.Windows.Forms.Control

    Public Property BackColorBkg As System.Drawing.Color
    Public Property CheckedImage As System.Drawing.Bitmap
    Public Property UncheckedImage As System.Drawing.Bitmap
    Public Property Cols As Integer
    Public Property Rows As Integer
    Public Property DisplayRowArrow As Boolean
    Public Property GridColor As System.Drawing.Color
    Public Property NullText As String
End Class
