Module Enums
    ''' <summary>
    ''' Values are explicit, so stored or compared integers stay stable if members are
    ''' reordered.
    ''' </summary>
    Public Enum EnmShapeType
        enmCircle = 0
        enmRectangle = 1
        enmPolygon = 2
        enmComplexPolygon = 3
    End Enum
    ''' <summary>
    ''' Values are implicit from zero, so inserting a member shifts every later value.
    ''' </summary>
    Public Enum enmFileOptions
        Infected
        Depopulated
        Detected
        Vaccinated
        Movement
        UserDefined
        Shape
        Farm
    End Enum

    ''' <summary>
    ''' Defines the mode that the mapping control should operate in on mouse down and up events
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmMapMode
        ''' <summary>
        ''' Values are implicit from zero; add new modes at the end to keep existing numbers.
        ''' </summary>
        enmMapMode_SelectShape
        enmMapMode_Select
        enmMapMode_TrackZoomIn
        enmMapMode_ZoomIn
        enmMapMode_ZoomOut
        enmMapMode_FullExtent
        enmMapMode_ToggleExtent
        enmMapMode_PreviousExtent
        enmMapMode_Pan
        enmMapMode_PanLeft
        enmMapMode_PanRight
        enmMapMode_PanUp
        enmMapMode_PanDown
        enmMapMode_PrintPreview
        enmMapMode_Point
        enmMapMode_Line
        enmMapMode_Polygon
        enmMapMode_Rectangle
        enmMapMode_Circle
        enmMapMode_Ellipse
        enmMapMode_DynamicClear
    End Enum

    ''' <summary>
    ''' Specifies the units that map units are measured in
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmMapDistance
        ''' <summary>
        ''' Numbers do not follow the listed order: Centimetres is 3 and Miles is 4, so convert
        ''' by value, not by position.
        ''' </summary>
        enmMapDistance_Inches = 0
        enmMapDistance_Feet = 1
        enmMapDistance_Yards = 2
        enmMapDistance_Miles = 4
        enmMapDistance_Centimetres = 3
        enmMapDistance_Metres = 5
        enmMapDistance_Kilometres = 6
    End Enum

    ''' <summary>
    ''' Specifies the units that map areas are measured in
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmMapArea
        ''' <summary>
        ''' Values are explicit and not in listed order, for example SquareCm is 1 and Acres is
        ''' 6; keep them when editing.
        ''' </summary>
        enmMapArea_SquareInches = 0
        enmMapArea_SquareFeet = 2
        enmMapArea_SquareYards = 4
        enmMapArea_SquareMiles = 8
        enmMapArea_Acres = 6
        enmMapArea_SquareCm = 1
        enmMapArea_SquareMetres = 3
        enmMapArea_SquareKilometres = 9
        enmMapArea_Hectares = 7
    End Enum
End Module
