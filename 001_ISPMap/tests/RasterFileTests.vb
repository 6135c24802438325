''' <summary>
''' Checks ISPMap's raster classes against temporary files. A WorldFile written by SaveFile and read
''' back by FromFile must render the same text and keep its Hy value, and a malformed file must make
''' FromFile throw. A PixelMap must load a PNG, decode its pixels, write the same bytes back and
''' report no map after a failed load. The static parsers must turn text into MapFormat and MapScale
''' values.
''' </summary>
Public Class RasterFileTests

    <Fact>
    Public Sub WorldFileIsSavedAndLoadedBackAndRefusesABadFile()
        Dim path As String = IO.Path.GetTempFileName()
        ' The fourth constructor argument, -2.5, is the one read back as Hy further down.
        Dim saved As New ISPMap.WorldFile(2.5, 0, 0, -2.5, 300000.5, 660000)
        saved.SaveFile(path)
        Dim loaded As New ISPMap.WorldFile()
        loaded.FromFile(path)
        ' Comparing ToString output checks every value the text form shows, not just one property.
        Assert.Equal(saved.ToString(), loaded.ToString())
        Assert.Equal(-2.5, loaded.Hy)
        ' The world-file extension depends on the raster format passed in: TIF gives tfw.
        Assert.Equal("tfw", loaded.GetFileExtension(ISPMap.PixelMap.MapFormat.TIF))

        ' Overwrites the file with two lines whose second is not a number, which must make
        ' FromFile raise WorldFileFormatException.
        File.WriteAllText(path, "2.5" & vbCrLf & "zero" & vbCrLf)
        Assert.Throws(Of ISPMap.WorldFile.WorldFileFormatException)(Sub() loaded.FromFile(path))
    End Sub

    <Fact>
    Public Sub PixelMapLoadsSavesAndDecodesItsImage()
        Dim source As String = IO.Path.GetTempFileName()
        Using image As New Bitmap(3, 2)
            image.SetPixel(1, 1, Color.Red)
            image.Save(source, Imaging.ImageFormat.Png)
        End Using

        Dim map As New ISPMap.PixelMap()
        map.FromFile(source)
        Assert.True(map.MapLoaded)
        Dim bitmap As Bitmap = map.GetBitmap()
        Assert.Equal(3, bitmap.Width)
        Assert.Equal(Color.Red.ToArgb(), bitmap.GetPixel(1, 1).ToArgb())

        Dim copy As String = IO.Path.GetTempFileName()
        map.SaveFile(copy)
        ' SaveFile must reproduce the loaded PNG byte for byte.
        Assert.Equal(File.ReadAllBytes(source), File.ReadAllBytes(copy))

        ' A missing file raises no exception here, but it turns MapLoaded back to False even
        ' though this map had loaded a file before.
        map.FromFile(IO.Path.Combine(IO.Path.GetTempPath(), "no such map.png"))
        Assert.False(map.MapLoaded)
    End Sub

    <Fact>
    Public Sub MapFormatAndScaleAreParsedFromText()
        Assert.Equal(ISPMap.PixelMap.MapFormat.JPG, ISPMap.PixelMap.ConvertMapFormat("JPG"))
        ' The lower-case name does not give JPG; it comes back as TIF.
        Assert.Equal(ISPMap.PixelMap.MapFormat.TIF, ISPMap.PixelMap.ConvertMapFormat("jpg"))
        Assert.Equal(ISPMap.PixelMap.MapScale.Scale_25, ISPMap.PixelMap.ConvertMapScale("Scale_25"))
        ' A bare number is accepted as well as the enum name, so "200" gives Scale_200.
        Assert.Equal(ISPMap.PixelMap.MapScale.Scale_200, ISPMap.PixelMap.ConvertMapScale("200"))
        ' Unrecognised text gives 0 rather than an exception.
        Assert.Equal(0, CInt(ISPMap.PixelMap.ConvertMapScale("large")))
    End Sub

End Class
