Namespace Geometry
''' <summary>
''' The rings of a ComplexPolygon, in order: the exterior first, then the interior.
''' </summary>
<Serializable()> _
Public Class PolygonCollection
    Inherits System.Collections.ObjectModel.Collection(Of Polygon)
End Class
End Namespace
