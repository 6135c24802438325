' Stand-in for the UIComponents panel library (not served by any registry here): a group of panels
' and panels that hold their controls under a caption bar, painted with their gradients.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Globalization

Public Enum CornerType
    BottomSquare
End Enum

''' <summary>
''' Two colours of a gradient. As text (in a .resx) it is "start; end", each a colour name.
''' </summary>
<TypeConverter(GetType(GradientColorConverter))>
Public Class GradientColor
    Public Property Start As Color = SystemColors.Control
    Public Property [End] As Color = SystemColors.Control

    Friend Sub Paint(ByVal g As Graphics, ByVal area As Rectangle, ByVal mode As LinearGradientMode)
        If area.Width <= 0 OrElse area.Height <= 0 Then Return
        Using brush As New LinearGradientBrush(area, Start, [End], mode)
            g.FillRectangle(brush, area)
        End Using
    End Sub
End Class

Public Class GradientColorConverter
    Inherits TypeConverter

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        If Not TypeOf value Is String Then Return MyBase.ConvertFrom(context, culture, value)
        Dim colours() As String = CStr(value).Split(";"c)
        Dim converter As New ColorConverter()
        Dim gradient As New GradientColor()
        gradient.Start = CType(converter.ConvertFromInvariantString(colours(0).Trim()), Color)
        gradient.End = CType(converter.ConvertFromInvariantString(colours(colours.Length - 1).Trim()), Color)
        Return gradient
    End Function
End Class

Public Class TextColors
    Public Property Foreground As Color = SystemColors.WindowText
End Class

Public Class ImageItems
    Public Property ImageSet As ImageList
End Class

''' <summary>
''' A scrolling area that holds XPPanels on its gradient.
''' </summary>
Public Class XPPanelGroup
    Inherits Panel
    Implements ISupportInitialize

    Public Property PanelGradient As New GradientColor()

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        PanelGradient.Paint(e.Graphics, ClientRectangle, LinearGradientMode.Vertical)
    End Sub
End Class

''' <summary>
''' A panel of the given height whose controls lie under a caption bar.
''' </summary>
Public Class XPPanel
    Inherits Panel

    Private Const CaptionHeight As Integer = 28

    Public Sub New(ByVal panelHeight As Integer)
        Height = panelHeight
        Padding = New Padding(2, CaptionHeight, 2, 3)
        DoubleBuffered = True
    End Sub

    Public Property Caption As String = String.Empty
    Public Property CaptionCornerType As CornerType
    Public Property CaptionGradient As New GradientColor()
    Public Property CaptionGradientMode As LinearGradientMode
    Public Property CaptionUnderline As Color
    Public Property CurveRadius As Integer
    Public Property HorzAlignment As StringAlignment
    Public Property VertAlignment As StringAlignment
    Public Property ImageItems As New ImageItems()
    Public Property PanelGradient As New GradientColor()
    Public Property PanelGradientMode As LinearGradientMode
    Public Property TextColors As New TextColors()
    Public Property TextHighlightColors As New TextColors()

    ''' <summary>
    ''' This stub paints the caption with square corners, no image and no highlight colour, whatever
    ''' CurveRadius, CaptionCornerType, ImageItems and TextHighlightColors hold, and it does nothing
    ''' when the caption is clicked; the library's XPPanel rounds its caption corners by CurveRadius
    ''' and collapses or expands when its caption is clicked.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        Dim captionArea As New Rectangle(0, 0, Width, CaptionHeight)
        PanelGradient.Paint(e.Graphics, New Rectangle(0, CaptionHeight, Width, Height - CaptionHeight), PanelGradientMode)
        CaptionGradient.Paint(e.Graphics, captionArea, CaptionGradientMode)
        Using pen As New Pen(CaptionUnderline), brush As New SolidBrush(TextColors.Foreground), format As New StringFormat()
            e.Graphics.DrawLine(pen, 0, CaptionHeight - 1, Width, CaptionHeight - 1)
            format.Alignment = HorzAlignment
            format.LineAlignment = VertAlignment
            e.Graphics.DrawString(Caption, Font, brush, New RectangleF(6, 0, Width - 12, CaptionHeight), format)
        End Using
    End Sub
End Class
