''' <summary>
''' DataGridView that paints an image across the grid area. BackgroundImage keeps the image in its
''' own field rather than the base property, and PaintBackground draws it stretched to gridBounds
''' after the base background. The constructor turns on user, all-in-WM_PAINT and double-buffered
''' painting. SetCellsTransparent turns off header visual styles so header colors apply, then sets
''' both header styles and every existing column's back color to Transparent.
''' </summary>
Public Class usrDataGridView
    Inherits DataGridView

    Private _backgroundPic As Image

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
    End Sub

    Public Overrides Property BackgroundImage As Image
        Get
            Return _backgroundPic
        End Get
        Set(ByVal value As Image)
            _backgroundPic = value
        End Set
    End Property

    Protected Overrides Sub PaintBackground(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal gridBounds As System.Drawing.Rectangle)
        MyBase.PaintBackground(graphics, clipBounds, gridBounds)
        If Me.BackgroundImage IsNot Nothing Then
            graphics.DrawImage(Me.BackgroundImage, gridBounds)
        End If
    End Sub

    Public Sub SetCellsTransparent()

        EnableHeadersVisualStyles = False
        ColumnHeadersDefaultCellStyle.BackColor = Color.Transparent
        RowHeadersDefaultCellStyle.BackColor = Color.Transparent

        For Each c As DataGridViewColumn In Columns
            c.DefaultCellStyle.BackColor = Color.Transparent
        Next c
    End Sub
End Class
