Option Strict Off

#Region "Imports"

Imports System.IO
Imports System.Drawing
Imports MapSuite

#End Region 'Imports

''' <summary>
''' Shared converters between ISPMap geometry and MapSuite shapes. Where a null check is present,
''' Nothing in gives Nothing out.
''' </summary>
Public Class MappingTools
    ''' <summary>
    ''' Converts a rectangleR to an extent object
    ''' </summary>
    Public Shared Function ConvertExtent(ByVal Extent As MapSuite.Geometry.RectangleR) As Geometry.Extent
        Dim ext As New Geometry.Extent()
        ext.X1 = Extent.UpperLeftPoint.X
        ' When the upper-left Y is NaN, Y1 and Y2 stay as a new Extent sets them and only the X
        ' values are copied.
        If Not Double.IsNaN(Extent.UpperLeftPoint.Y) Then
            ext.Y1 = Extent.UpperLeftPoint.Y
            ext.Y2 = Extent.LowerRightPoint.Y
        End If
        ext.X2 = Extent.LowerRightPoint.X
        Return ext
    End Function

    ''' <summary>
    ''' Converts an ISPMap point object to a MapSuite PointR
    ''' </summary>
    ''' <returns>MapSuite PointR object</returns>
    Public Shared Function ConvertPoint(ByVal pt As Geometry.Point) As MapSuite.Geometry.PointR
        Return New MapSuite.Geometry.PointR(pt.X, pt.Y)
    End Function

    Public Shared Function ConvertPoint(ByVal pt As MapSuite.Geometry.PointR) As ISPMap.Geometry.Point
        Return New Geometry.Point(pt.X, pt.Y)
    End Function

    ''' <summary>
    ''' X1,Y1 maps to the upper-left corner and X2,Y2 to the lower-right.
    ''' </summary>
    Public Shared Function ConvertExtent(ByVal ext As Geometry.Extent) As MapSuite.Geometry.RectangleR
        Dim upLeft As New MapSuite.Geometry.PointR(ext.X1, ext.Y1)
        Dim lowRight As New MapSuite.Geometry.PointR(ext.X2, ext.Y2)
        Return New MapSuite.Geometry.RectangleR(upLeft, lowRight)
    End Function

    ''' <summary>
    ''' Converts ISPMap extent object to StraightRectangle
    ''' </summary>
    Public Shared Function ConvertRectangle(ByVal rect As Geometry.Extent) As MapSuite.Geometry.StraightRectangle
        If IsNothing(rect) Then Return Nothing
        Return New MapSuite.Geometry.StraightRectangle(rect.X1, rect.Y1, rect.X2, rect.Y2)
    End Function

    Public Shared Function ConvertRectangle(ByVal rect As MapSuite.Geometry.StraightRectangle) As Geometry.Extent
        If IsNothing(rect) Then Return Nothing
        Return New Geometry.Extent(rect.UpperLeftPoint.X, rect.UpperLeftPoint.Y, rect.LowerRightPoint.X, rect.LowerRightPoint.Y)
    End Function
    ''' <summary>
    ''' Converts ISPMap circle to Mapsuite Ellipse
    ''' </summary>
    Public Shared Function ConvertCircle(ByVal c As Geometry.Circle) As MapSuite.Geometry.Ellipse
        If IsNothing(c) Then Return Nothing
        Return New MapSuite.Geometry.Ellipse(ConvertPointShape(c.Center), c.Radius, c.Radius)
    End Function
    ''' <summary>
    '''  Converts Mapsuite Ellipse to ISPMap circle 
    ''' </summary>
    Public Shared Function ConvertCircle(ByVal c As MapSuite.Geometry.Ellipse) As Geometry.Circle
        If IsNothing(c) Then Return Nothing
        ' The radius is half the ellipse width. The height is not read, so an ellipse that is not
        ' round loses its height.
        Return New Geometry.Circle(ConvertPointShape(c.Center), c.Width / 2)
    End Function
    ''' <summary>
    ''' Converts ISPMap Point to Mapsuite Pointshape
    ''' </summary>
    Public Shared Function ConvertPointShape(ByVal p As Geometry.Point) As MapSuite.Geometry.PointShape
        If IsNothing(p) Then Return Nothing
        Return New MapSuite.Geometry.PointShape(p.X, p.Y)
    End Function
    ''' <summary>
    ''' Converts Mapsuite PointShape to ISPMap point
    ''' </summary>
    Public Shared Function ConvertPointShape(ByVal p As MapSuite.Geometry.PointShape) As Geometry.Point
        If IsNothing(p) Then Return Nothing
        Return New Geometry.Point(p.X, p.Y)
    End Function
    ''' <summary>
    ''' Converts a mapsuite Areashape to an ISPMap shape implementation.
    ''' </summary>
    Public Shared Function ConvertToShape(ByVal shape As MapSuite.Geometry.BaseAreaShape) As Geometry.Shape
        ' A polygon with more than one part becomes a ComplexPolygon. A rectangle becomes an
        ' Extent and an ellipse becomes a Circle. Any other shape falls through and returns
        ' Nothing.
        If IsNothing(shape) Then Return Nothing
        If TypeOf (shape) Is MapSuite.Geometry.Polygon Then
            Dim poly As MapSuite.Geometry.Polygon = DirectCast(shape, MapSuite.Geometry.Polygon)
            If poly.Parts.Count > 1 Then
                Return ConvertComplexPolygon(poly)
            Else
                Return ConvertPolygon(poly)
            End If
        ElseIf TypeOf (shape) Is MapSuite.Geometry.StraightRectangle Then
            Return ConvertRectangle(DirectCast(shape, MapSuite.Geometry.StraightRectangle))
        ElseIf TypeOf (shape) Is MapSuite.Geometry.Ellipse Then
            Return ConvertCircle(DirectCast(shape, MapSuite.Geometry.Ellipse))
        End If

        'Shouldn't reach here
    End Function
    ''' <summary>
    ''' Converts an implementation of the ISPMap Shape interface to a Mapsuite Areashape
    ''' </summary>
    Public Shared Function ConvertToShape(ByVal shp As ISPMap.Geometry.Shape) As MapSuite.Geometry.BaseAreaShape
        ' Any type not listed falls through and returns Nothing.
        If TypeOf (shp) Is Geometry.Polygon Then
            Return ConvertPolygon(DirectCast(shp, Geometry.Polygon))
        ElseIf TypeOf (shp) Is ISPMap.Geometry.ComplexPolygon Then
            Return ConvertComplexPolygon(DirectCast(shp, ISPMap.Geometry.ComplexPolygon))
        ElseIf TypeOf (shp) Is ISPMap.Geometry.Circle Then
            Return ConvertCircle(DirectCast(shp, ISPMap.Geometry.Circle))
        ElseIf TypeOf (shp) Is ISPMap.Geometry.Extent Then
            Return ConvertRectangle(DirectCast(shp, ISPMap.Geometry.Extent))
        End If
        'Shouldn't reach here
    End Function
    ''' <summary>
    '''  Converts ISPMap polygon to mapsuite polygon
    ''' </summary>
    Public Shared Function ConvertPolygon(ByVal poly As ISPMap.Geometry.Polygon) As MapSuite.Geometry.Polygon
        If IsNothing(poly) Then Return Nothing
        Dim parts As New MapSuite.Geometry.Parts()
        Dim mPolygon As New MapSuite.Geometry.MultiPoint()

        ' Always written as one clockwise exterior ring, whatever the Polygon's RingOrder says.
        mPolygon.RingType = MapSuite.Geometry.RingTypeEnum.Exterior
        mPolygon.RingOrder = MapSuite.Geometry.RingOrderEnum.Clockwise

        ' Stops one short so the repeated closing point is dropped, e.g. A,B,C,A gives A,B,C. The
        ' ring must already be closed (see ClosePolygon), or its last real vertex is lost.
        For t As Integer = 0 To poly.Points.Length - 2
            mPolygon.Points.Add(ConvertPointShape(poly.Points(t)))
        Next

        parts.Add(mPolygon)
        Return New MapSuite.Geometry.Polygon(parts)
    End Function
    ''' <summary>
    ''' Converts ISPMap ComplexPolygon to mapsuite polygon 
    ''' </summary>
    Public Shared Function ConvertComplexPolygon(ByVal cplPolygon As ISPMap.Geometry.ComplexPolygon) As MapSuite.Geometry.Polygon
        Dim parts As New MapSuite.Geometry.Parts()
        ' Each member polygon becomes one part, in the same order. Every member needs
        ' SDO_ELEM_INFO set, because its ETYPE is read here.
        For Each poly As ISPMap.Geometry.Polygon In cplPolygon.Polygons
            Dim mPolygon As New MapSuite.Geometry.MultiPoint()
            ' ETYPE 2003 marks a hole. Holes drop the first point instead of the last, so A,B,C,A
            ' gives B,C,A. Both branches assume closed rings.
            If poly.SDO_ELEM_INFO.SDO_ETYPE = 2003 Then
                mPolygon.RingType = MapSuite.Geometry.RingTypeEnum.Interior    ' 1
                mPolygon.RingOrder = MapSuite.Geometry.RingOrderEnum.Counterclockwise ' 0

                For t As Integer = 1 To poly.Points.Length - 1
                    mPolygon.Points.Add(ConvertPointShape(poly.Points(t)))
                Next

            Else
                mPolygon.RingType = MapSuite.Geometry.RingTypeEnum.Exterior ' 0
                mPolygon.RingOrder = MapSuite.Geometry.RingOrderEnum.Clockwise ' 1

                For t As Integer = 0 To poly.Points.Length - 2
                    mPolygon.Points.Add(ConvertPointShape(poly.Points(t)))
                Next
            End If
            parts.Add(mPolygon)
        Next
        Return New MapSuite.Geometry.Polygon(parts)
    End Function

    ''' <summary>
    ''' Converts a mapsuite polygon's first ring to an ISPMap polygon.
    ''' </summary>
    Public Shared Function ConvertPolygon(ByVal poly As MapSuite.Geometry.Polygon) As ISPMap.Geometry.Polygon
        If IsNothing(poly) Then Return Nothing
        Return New Geometry.Polygon(ConvertRing(poly.Parts(0)))
    End Function
    ''' <summary>
    ''' Converts a mapsuite polygon of an exterior ring and a hole to an ISPMap ComplexPolygon.
    ''' </summary>
    Public Shared Function ConvertComplexPolygon(ByVal poly As MapSuite.Geometry.Polygon) As ISPMap.Geometry.ComplexPolygon
        If IsNothing(poly) Then Return Nothing
        Return New Geometry.ComplexPolygon(ConvertRing(poly.Parts(0)), ConvertRing(poly.Parts(1)))
    End Function
    ''' <summary>
    ''' Closes a mapsuite ring again, undoing ConvertPolygon and ConvertComplexPolygon: a hole gets
    ''' its dropped first point back (B,C,A gives A,B,C,A), an exterior ring its last (A,B,C gives
    ''' A,B,C,A).
    ''' </summary>
    Private Shared Function ConvertRing(ByVal ring As MapSuite.Geometry.MultiPoint) As Geometry.Point()
        Dim points As New List(Of Geometry.Point)
        For Each pnt As MapSuite.Geometry.PointShape In ring.Points
            points.Add(ConvertPointShape(pnt))
        Next
        If ring.RingType = MapSuite.Geometry.RingTypeEnum.Interior Then
            points.Insert(0, points(points.Count - 1))
        Else
            points.Add(points(0))
        End If
        Return points.ToArray()
    End Function

    ''' <summary>
    ''' Uses the same type tests as ConvertToShape. Any other type returns the enum's default value.
    ''' </summary>
    Friend Shared Function ToShapeType(ByVal shape As MapSuite.Geometry.BaseAreaShape) As Enums.EnmShapeType
        If TypeOf (shape) Is MapSuite.Geometry.Polygon Then
            Dim poly As MapSuite.Geometry.Polygon = DirectCast(shape, MapSuite.Geometry.Polygon)
            If poly.Parts.Count > 1 Then
                Return Enums.EnmShapeType.enmComplexPolygon
            Else
                Return Enums.EnmShapeType.enmPolygon
            End If
        ElseIf TypeOf (shape) Is MapSuite.Geometry.StraightRectangle Then
            Return Enums.EnmShapeType.enmRectangle
        ElseIf TypeOf (shape) Is MapSuite.Geometry.Ellipse Then
            Return Enums.EnmShapeType.enmCircle
        End If
    End Function 'ToShapeType
    ''' <summary>
    ''' Check if the given point is within the given extent 
    ''' </summary>
    Public Shared Function PointIsWithinExtent(ByVal pnt As Geometry.Point, ByVal ext As MapSuite.Geometry.RectangleR) As Boolean
        ' Undefined points (either coordinate zero) are never inside. The bounds are inclusive,
        ' and the upper-left Y must be the larger Y. With upper-left (0,10) and lower-right
        ' (10,0), the point (10,10) is inside.
        If Not pnt.IsDefined Then Return False

        Return (pnt.X >= ext.UpperLeftPoint.X) AndAlso
                       (pnt.X <= ext.LowerRightPoint.X) AndAlso
                       (pnt.Y <= ext.UpperLeftPoint.Y) AndAlso
                       (pnt.Y >= ext.LowerRightPoint.Y)
    End Function

End Class 'MappingTools

''' <summary>
''' A raster map held as raw file bytes. It is decoded to a Bitmap on first request and the Bitmap
''' is then cached.
''' </summary>
<Serializable()> _
Public Class PixelMap

#Region "Enums"
    ''' <summary>
    ''' Pixel map formats variations
    ''' </summary>
    Public Enum MapFormat
        TIF
        ECW
        BMP
        JPG
    End Enum

    ''' <summary>
    ''' The values equal the scale numbers, so Enum.Parse accepts "Scale_25" or "25".
    ''' </summary>
    Public Enum MapScale
        Scale_200 = 200
        Scale_25 = 25
    End Enum
    ''' <summary>
    '''  Converts a given string to its corresponding mapscale enum value
    ''' </summary>
    Public Shared Function ConvertMapScale(ByVal strValue As String) As MapScale
        ' Nothing here is 0, which is not a defined MapScale. Unparsable input therefore returns
        ' 0, and callers must treat 0 as not parsed.
        Dim Value As MapScale = Nothing
        Try
            ' Parse also accepts any integer string, so "7" yields an undefined MapScale with
            ' value 7. Name matching is case-sensitive.
            Value = CType([Enum].Parse(GetType(MapScale), strValue), MapScale)
        Catch ex As Exception
        End Try
        Return Value
    End Function
    ''' <summary>
    ''' Converts the given string to its corresponding MapFormat enum value
    ''' </summary>
    Public Shared Function ConvertMapFormat(ByVal strValue As String) As MapFormat
        ' Nothing, unknown or wrongly cased names ("tif") fall back to TIF, and the exception is
        ' swallowed.
        Dim Value As MapFormat = MapFormat.TIF
        Try
            Value = CType([Enum].Parse(GetType(MapFormat), strValue), MapFormat)
        Catch ex As Exception
        End Try
        Return Value
    End Function

#End Region 'Enums


#Region "Private Members"

    Private wldWorldFile As WorldFile = Nothing
    Private frmMapFormat As MapFormat
    Private binMapData() As Byte = Nothing
    Private scaMapScale As MapScale
    Private strMapName As String
    Private extRenderedExtent As Geometry.Extent
    Private bmpRenderedMap As Bitmap = Nothing

#End Region 'Private Members

#Region "Public Properties"

    Public Sub New()
        ' New maps default to ECW, while ConvertMapFormat falls back to TIF.
        MapType = MapFormat.ECW
    End Sub

    ''' <summary>
    '''  Gets or sets the bitmap rendered from the raw data.
    ''' </summary>
    Public Property RenderedMap() As Bitmap
        Get
            Return bmpRenderedMap
        End Get
        Set(ByVal value As Bitmap)
            bmpRenderedMap = value
        End Set
    End Property

    ''' <summary>
    '''  Gets or set the scale of the pixelmap image.
    ''' </summary>
    Public Property Scale() As MapScale
        Get
            Return scaMapScale
        End Get
        Set(ByVal value As MapScale)
            scaMapScale = value
        End Set
    End Property

    ''' <summary>
    '''  Get or set the rendered extent of the pixelmap.
    ''' </summary>
    Public Property RenderedExtent() As Geometry.Extent
        Get
            Return extRenderedExtent
        End Get
        Set(ByVal value As Geometry.Extent)
            extRenderedExtent = value
        End Set
    End Property
    ''' <summary>
    '''  Gets the file name of the current pixelmap.
    ''' </summary>
    Public ReadOnly Property MapFileName() As String
        Get
            ' The extension is the lowercased format name, e.g. MapName "sheet1" with ECW gives
            ' "sheet1.ecw".
            Return MapName & "." & MapType.ToString.ToLower
        End Get
    End Property
    ''' <summary>
    '''  Gets or sets the basic name of the pixelmap.
    ''' </summary>
    Public Property MapName() As String
        Get
            Return strMapName
        End Get
        Set(ByVal value As String)
            strMapName = value
        End Set
    End Property
    ''' <summary>
    '''  Get or sets the raw data.
    ''' </summary>
    Public Property MapData() As Byte()
        Get
            Return binMapData
        End Get
        Set(ByVal value As Byte())
            binMapData = value
        End Set
    End Property
    ''' <summary>
    '''  Gets or sets the format of the current map.
    ''' </summary>
    Public Property MapType() As MapFormat
        Get
            Return frmMapFormat
        End Get
        Set(ByVal value As MapFormat)
            frmMapFormat = value
        End Set
    End Property
    ''' <summary>
    '''  Gets or sets the world file associated with the current pixelmap image.
    ''' </summary>
    ''' <value>An instance of the <see cref="WorldFile" /> object.</value>
    Public Property WorldFile() As WorldFile
        Get
            Return wldWorldFile
        End Get
        Set(ByVal value As WorldFile)
            wldWorldFile = value
        End Set
    End Property
    ''' <summary>
    '''  Gets a boolean representing if data has been loaded into the object.
    ''' </summary>
    ''' <value><b>true</b> if there is raw data stored in the object,
    '''  <b>false</b> if there isn't.</value>
    Public ReadOnly Property MapLoaded() As Boolean
        Get
            ' An empty array counts as not loaded.
            Return Not IsNothing(MapData) AndAlso _
                         MapData.Length > 0
        End Get
    End Property
#End Region

#Region "Public Functions"
    ''' <summary>
    '''  Loads raw data in from a file on disk.
    ''' </summary>
    ''' <param name="strFilename">The location of the file on disk to be loaded into the object.</param>
    Public Sub FromFile(ByVal strFilename As String)
        ' A failed read stores Nothing, replacing any data loaded before.
        MapData = ConvertToByte(strFilename)
    End Sub
    ''' <summary>
    '''  Saves the current map object to a file on disk
    ''' </summary>
    ''' <param name="strFilename">The file location to save the object to.</param>
    Public Sub SaveFile(ByVal strFilename As String)
        ' Without data nothing is written. Write errors go only to the trace log.
        If MapLoaded Then
            SaveToFile(MapData, strFilename)
        End If
    End Sub
    ''' <summary>
    '''  Convert internal MapData to a Bitmap.
    ''' </summary>
    ''' <returns>An instance of a Bitmap.</returns>
    ''' <remarks>
    '''  If no mapdata is stored in the object, a null (nothing) reference is returned.
    ''' </remarks>
    Public Function GetBitmap() As Bitmap
        ' The cached bitmap wins even if MapData changed since it was decoded. Set RenderedMap to
        ' Nothing to force a fresh decode. Returns Nothing when there is no data.
        If Not IsNothing(RenderedMap) Then
            Return RenderedMap
        ElseIf Not IsNothing(MapData) AndAlso MapData.Length > 0 Then
            ' The stream is left open because a Bitmap made by FromStream needs its stream for as
            ' long as the Bitmap is used.
            Dim mstream As New MemoryStream(MapData)
            RenderedMap = DirectCast(Bitmap.FromStream(mstream, True), Bitmap)
            Return RenderedMap
        End If
    End Function


#End Region

#Region "Shared Methods"

    ''' <summary>
    '''  Reads a file on disk into a byte array.
    ''' </summary>
    ''' <param name="strFilename">A <b>string</b> representing the location of the file 
    '''  to be read into memory.</param>
    ''' <returns>A byte array holding the file data.</returns>
    ''' <remarks>If a problem arrises loading the data (IO Error, etc), a null (Nothing) 
    '''  reference is returned.</remarks>
    Private Function ConvertToByte(ByVal strFilename As String) As Byte()
        Try
            Using fsstream As FileStream = System.IO.File.OpenRead(strFilename)
                ' A byte array cannot exceed Integer.MaxValue elements. Larger files throw here, the
                ' exception is trapped below, and Nothing is returned.
                If fsstream.Length > Integer.MaxValue Then
                    Throw New ApplicationException("Can't read file: File size is to big: " & fsstream.Length.ToString)
                End If
                Dim intfssize As Integer = CInt(fsstream.Length)
                Dim bytBuffer(intfssize - 1) As Byte
                fsstream.Read(bytBuffer, 0, intfssize)
                fsstream.Close()
                Return bytBuffer
            End Using
        Catch ex As Exception
            ' Every failure, including a missing file, ends up here and the function returns
            ' Nothing.
            Trace.WriteLine("Exception " & ex.Message & vbCrLf & _
                                 ex.StackTrace, TraceLevel.Error.ToString)
        End Try
    End Function

    ''' <summary>
    '''  Saves a byte array to a file on disk.
    ''' </summary>
    ''' <param name="bytBuffer">A byte() to be saved to disk.</param>
    ''' <param name="strFileName">A <b>string</b> representing where the file is to
    '''  be saved to.</param>
    ''' <remarks>Any exceptions generated are trapped into the program's trace log.</remarks>
    Private Sub SaveToFile(ByVal bytBuffer() As Byte, ByVal strFileName As String)
        Dim intPos As Integer = 0
        ' A Nothing or empty buffer creates no file and leaves any existing file untouched.
        If IsNothing(bytBuffer) OrElse bytBuffer.Length < 1 Then
            Return
        End If
        Try
            ' File.Create overwrites an existing file of the same name.
            Using fsOutput As FileStream = File.Create(strFileName)
                fsOutput.Write(bytBuffer, 0, bytBuffer.Length)
                fsOutput.Close()
            End Using
        Catch ex As Exception
            Trace.WriteLine("Exception " & ex.Message & vbCrLf & _
                                 ex.StackTrace, TraceLevel.Error.ToString)
        End Try
    End Sub

#End Region

End Class 'PixelMap
