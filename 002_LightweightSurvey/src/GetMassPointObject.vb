' Restricts an interactive object pick to point objects that carry mass point data. It does this
' through the GetObject geometry filter, which Rhino calls for each candidate object during the
' pick.
Imports Rhino
Imports Rhino.DocObjects
Imports Rhino.Commands
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.Input.Custom

Public Class GetMassPointObject
    Inherits GetObject
    Private ReadOnly doc As RhinoDoc

    Public Sub New()
        doc = RhinoDoc.ActiveDoc
    End Sub

    ''' <summary>
    ''' Overriden custom geometry filter to only receive massPoints in the 
    ''' object getter
    ''' </summary>
    Public Overrides Function CustomGeometryFilter(ByVal rhObject As RhinoObject, ByVal geometry As GeometryBase, ByVal componentIndex As ComponentIndex) As Boolean

        If rhObject IsNot Nothing AndAlso geometry IsNot Nothing AndAlso geometry.ObjectType = ObjectType.Point Then
            ' Both conditions must hold: a plain point without attached mass point data is
            ' rejected, as is any non-point object that has such data.
            If MassPointData.GetMassPointData(rhObject) IsNot Nothing Then Return True
        End If

        Return False
    End Function

End Class
