Option Strict On
Imports System.IO
Imports System.Text

''' <summary>
''' WorldFile: Helper Class to handle ESRIs World files
''' Loading, Storing and handling Geo referenced Image data.
''' Facilitates using World file formats and integrating the Map world coordinates into more complex
''' GIS systems.  
''' </summary>
''' <remarks>ESRI in their ArcView software uses a world files to provide the pixel resolution and geographic orgin of an image, the upper left coordinate.  Images can be inserted into the data view and referenced to the correct location in the world, the information decsibing the ground resolution and rotation of the image is stored in a file.  This file is refered to as an ESRI world file, and has a specific file format.  Most of the time, the file has 6 lines.</remarks>
<Serializable()> _
Public Class WorldFile

    ''' <summary>
    ''' Builds the extension from the first and third letters of the format name plus "w", so a
    ''' name "Tiff" gives "tfw"; names shorter than three characters make Chars(2) throw.
    ''' </summary>
    Public Function GetFileExtension(ByVal format As PixelMap.MapFormat) As String
        Return (format.ToString.Chars(0) & format.ToString.Chars(2) & "w").ToLower()
    End Function
#Region "Properties"
    ''' <summary>
    ''' Fields follow the six-line file order that the constructor, FromFile and ToString all
    ''' use.
    ''' </summary>
    Private dblHx As Double = 0 'line 1
    Private dblRx As Double = 0 'line 2
    Private dblRy As Double = 0 'line 3
    Private dblHy As Double = 0 'line 4
    Private dblX1 As Double = 0 'line 5
    Private dblY1 As Double = 0 'line 6

#End Region

    ''' <summary>
    ''' Creates an empty World file class used to store the file pixel Size
    ''' and map scale info. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'Create new world file class
    End Sub
    ''' <summary>
    ''' Creates a new world file class, with the specified information
    ''' </summary>
    ''' <param name="dblHx">Pixel resolution (size) in the horizontal (x) dimension (Wdith)</param>
    ''' <param name="dblRx">Row rotation, usually 0</param>
    ''' <param name="dblRy">Column rotation, usually 0</param>
    ''' <param name="dblHy">Pixel resolution (size) in the vertical (y) dimension (Height) Note: This number is usually negative for north up images</param>
    ''' <param name="dblX1">X map coordinate of UPPER LEFT pixel.</param>
    ''' <param name="dblY1">Y map coordinate of UPPER LEFT pixels</param>
    ''' <remarks>Usually only the horizontal and vertical resolutions are specified, the other values are usually 0.</remarks>
    Public Sub New(ByVal dblHx As Double, ByVal dblRx As Double, ByVal dblRy As Double, ByVal dblHy As Double, ByVal dblX1 As Double, ByVal dblY1 As Double)
        ' Parameter order matches the file's line order, Hx first and Y1 last.
        Me.dblHx = dblHx
        Me.dblRx = dblRx
        Me.dblRy = dblRy
        Me.dblHy = dblHy
        Me.dblX1 = dblX1
        Me.dblY1 = dblY1
    End Sub

    ''' <summary>
    ''' Horizontal Pixel Size in units of the Projection
    ''' </summary>
    Public Property Hx() As Double
        Get
            Return Me.dblHx
        End Get
        Set(ByVal value As Double)
            Me.dblHx = value
        End Set
    End Property

    ''' <summary>
    ''' Row Rotation in units of the Projection
    ''' </summary>
    Public Property Rx() As Double
        Get
            Return Me.dblRx
        End Get
        Set(ByVal value As Double)
            Me.dblRx = value
        End Set
    End Property

    ''' <summary>
    ''' Column Rotation in units of the Projection
    ''' </summary>
    ''' <value></value>
    Public Property Ry() As Double
        Get
            Return Me.dblRy
        End Get
        Set(ByVal value As Double)
            Me.dblRy = value
        End Set
    End Property

    ''' <summary>
    ''' Vertical Pixel Size in units of the Projection
    ''' </summary>
    ''' <value></value>
    Public Property Hy() As Double
        Get
            Return dblHy
        End Get
        Set(ByVal value As Double)
            Me.dblHy = value
        End Set
    End Property

    ''' <summary>
    ''' Horizontal Pixel Coordinate of Upper Left Corner
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property X1() As Double
        Get
            Return Me.dblX1
        End Get
        Set(ByVal value As Double)
            Me.dblX1 = value
        End Set
    End Property

    ''' <summary>
    ''' Vertical Pixel Coordinate of Upper Left Corner
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Y1() As Double
        Get
            Return Me.dblY1
        End Get
        Set(ByVal value As Double)
            Me.dblY1 = value
        End Set
    End Property


    ''' <summary>
    ''' Raised by FromFile when a line cannot be read or parsed; it carries only a message.
    ''' </summary>
    <Serializable()> _
    Public Class WorldFileFormatException
        Inherits ApplicationException

        ''' <summary>
        ''' Initializes this class with a message.
        ''' </summary>
        Public Sub New(ByVal strMessage As String)
            MyBase.New(strMessage)
        End Sub
    End Class

    ''' <summary>
    ''' Loads the world file from the specified World File Format file into this
    ''' object.  
    ''' </summary>
    ''' <param name="strFilename">Path to the file to load.</param>
    ''' <remarks></remarks>
    Public Sub FromFile(ByVal strFilename As String)

        ' The reader opens before the Try, so a missing or locked file raises the IO exception
        ' rather than WorldFileFormatException.
        Dim srLoad As New System.IO.StreamReader(strFilename)
        Dim strTemp As String
        Try
            ' CDbl parses with the current culture, so the decimal separator in the file must
            ' match it.
            strTemp = srLoad.ReadLine
            ' Properties are set as each line is read, so a failure at a later line leaves the
            ' earlier values already changed.
            Me.Hx = CDbl(strTemp)
            strTemp = srLoad.ReadLine
            Me.Rx = CDbl(strTemp)
            strTemp = srLoad.ReadLine
            Me.Ry = CDbl(strTemp)
            strTemp = srLoad.ReadLine
            Me.Hy = CDbl(strTemp)
            strTemp = srLoad.ReadLine
            Me.X1 = CDbl(strTemp)
            strTemp = srLoad.ReadLine
            Me.Y1 = CDbl(strTemp)
        Catch e As Exception
            ' Any read or parse error is reported with this fixed message; lines after the
            ' sixth are never read.
            Throw New WorldFileFormatException("Wrong File format")
        Finally
            ' Runs on success and on failure, so the file handle is released either way.
            srLoad.Close()
        End Try


    End Sub


    ''' <summary>
    ''' Store the world file to the specifie file. 
    ''' </summary>
    ''' <param name="strFilename">the path to save the world file to.</param>
    ''' <remarks>The output file should be named the same, but have a different extension that the associated image file. Valid world file format extensions (for image file types) are: jgw, pgw, gfw, tfw, jpw and bpw)</remarks>
    Public Sub SaveFile(ByVal strFilename As String)
        Dim srSave As New System.IO.StreamWriter(strFilename)
        ' ToString already ends each value with CRLF, so WriteLine leaves an empty seventh
        ' line, which FromFile ignores.
        srSave.WriteLine(Me.ToString)
        srSave.Close()
    End Sub

    ''' <summary>
    ''' Returns a string representation of this object.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim strVersion As New StringBuilder

        ' Append formats each Double with the current culture, the same culture FromFile uses
        ' to parse it back.
        strVersion.Append(Me.Hx)
        strVersion.Append(vbCrLf)
        strVersion.Append(Me.Rx)
        strVersion.Append(vbCrLf)
        strVersion.Append(Me.Ry)
        strVersion.Append(vbCrLf)
        strVersion.Append(Me.Hy)
        strVersion.Append(vbCrLf)
        strVersion.Append(Me.X1)
        strVersion.Append(vbCrLf)
        strVersion.Append(Me.Y1)
        strVersion.Append(vbCrLf)

        Return strVersion.ToString
    End Function

    ''' <summary>
    ''' Returns a copy of this object.  
    ''' </summary>
    Public Function Clone() As WorldFile
        ' Every field is a Double, so this shallow copy shares no state with the original.
        Return DirectCast(MyBase.MemberwiseClone, WorldFile)
    End Function


End Class
