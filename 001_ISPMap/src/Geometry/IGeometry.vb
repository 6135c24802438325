' Declares the members a geometry exposes: integer type and reference codes, an element-info
' object, and string renderings of each.
Namespace Geometry
	Public Interface IGeometry

		Property SDO_GTYPE() As Integer
		Property SDO_SRID() As Integer

		Property SDO_ELEM_INFO() As SDO_ELEM_INFO

		Function ToPointType() As String
		Function ToElementInfo() As String

		Function ToPointData() As String


		Function ToSDO_GEOMETRY() As String
	End Interface

End Namespace
