' Holds a set of Rhino objects treated as mass points and derives sub-sets and totals from their
' attached mass point data. Each filter returns a new list and leaves this one unchanged. The
' filters and the mass sum skip objects that have no mass point data. The mass sum feeds both the
' formatted total and the center of gravity, which is the mass-weighted mean of each object's true
' location.
Imports Rhino
Imports Rhino.DocObjects
Imports Rhino.Commands
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.Input.Custom

#Region "MASS POINT OBJECT COLLECTIONS"
''' <summary>
''' Provides methods to evaluate and manipulate populations of mass point instances.
''' </summary>
Public Class MassPointObjList
    Inherits List(Of RhinoObject)

    ''' <summary>
    ''' Selects the sign of an object's mass: Negative keeps masses below zero, Positive keeps
    ''' masses above zero, and Null keeps masses exactly zero.
    ''' </summary>
    Enum MassFilter
        Negative
        Positive
        Null
    End Enum

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Creates a filtered list of rhino objects by Deck name.
    ''' </summary>
    Public Function FilterByDeck(ByVal DeckName As String) As MassPointObjList
        ' Matching is an exact, case-sensitive string comparison of the deck name.
        Dim Filtered As New MassPointObjList
        For Each Item As RhinoObject In Me
            Dim MPData As MassPointData = MassPointData.GetMassPointData(Item)
            If MPData IsNot Nothing AndAlso MPData.DeckName = DeckName Then Filtered.Add(Item)
        Next
        Return Filtered
    End Function
    Public Function FilterByMassType(ByVal TypeName As String) As MassPointObjList
        Dim Filtered As New MassPointObjList
        ' An empty type name does not mean "no filter". It collects the objects whose type
        ' multiplier, looked up by type name, equals 0.
        If Not TypeName = "" Then
            For Each item As RhinoObject In Me
                Dim MPData As MassPointData = MassPointData.GetMassPointData(item)
                If MPData IsNot Nothing AndAlso MPData.MPType.Name = TypeName Then Filtered.Add(item)
            Next
        Else
            For Each item As RhinoObject In Me
                Dim MPData As MassPointData = MassPointData.GetMassPointData(item)
                If MPData IsNot Nothing AndAlso LWS_TypeList.ReadMPTypes.GetMPMultiplier(MPData.MPType.Name) = 0 Then
                    Filtered.Add(item)
                End If
            Next
        End If

        Return Filtered
    End Function

    ''' <summary>
    ''' Creates a filtered list of rhino objects by the sign of their mass.
    ''' </summary>
    ''' <param name="Population">State filter for enumerating mass population.</param>
    Public Function FilterByMasspopulation(ByVal Population As MassFilter) As MassPointObjList
        Dim Filtered As New MassPointObjList
        For Each item As RhinoObject In Me
            Dim MPData As MassPointData = MassPointData.GetMassPointData(item)
            If MPData IsNot Nothing Then
                ' Each branch evaluates GetMass(True) separately, so the sign test uses the same
                ' mass that GetMassSum adds up.
                Select Case Population
                    Case MassFilter.Positive
                        If MPData.GetMass(True) > 0 Then Filtered.Add(item)
                    Case MassFilter.Negative
                        If MPData.GetMass(True) < 0 Then Filtered.Add(item)
                    Case MassFilter.Null
                        If MPData.GetMass(True) = 0 Then Filtered.Add(item)
                End Select
            End If
        Next
        Return Filtered
    End Function

    Public Function GetMassSumWithUnit() As String
        ' Math.Round on a Decimal rounds halves to even, and "N0" adds the current culture's group
        ' separators. For example, a sum of 1234.6 becomes "1,235 kg" and 2.5 becomes "2 kg".
        Return Math.Round(Me.GetMassSum, 0).ToString("N0") & " kg"
    End Function
    Public Function GetMassSum() As Decimal
        Dim Sum As Decimal = 0
        For Each item As RhinoObject In Me
            Dim MPData As MassPointData = MassPointData.GetMassPointData(item)
            If MPData IsNot Nothing Then Sum += MPData.GetMass(True)
        Next
        Return Sum
    End Function
    Public Function GetGCenterLocationString(ByVal doc As RhinoDoc) As String
        Dim Temp As Point3d = New Point3d
        ' If the center cannot be computed, the text becomes "G= N/A" instead of showing the
        ' origin.
        If GetGCenterLocation(Temp, doc) = Result.Success Then
            Return "G= " & SelteRen.RhinoFunctions.LocationToString(Temp, 1)
        Else
            Return "G= N/A"
        End If
    End Function

    ''' <summary>
    ''' The result is sum(m·p)/sum(m). For example, 100 kg at x=0 and 300 kg at x=4 give (0 +
    ''' 1200)/400 = 3.
    ''' </summary>
    Public Function GetGCenterLocation(ByRef Location As Point3d, ByVal doc As RhinoDoc) As Result
        Dim MassSum = Me.GetMassSum
        Dim Tox As Double = 0
        Dim Toy As Double = 0
        Dim Toz As Double = 0

        ' Masses may be negative, so the total can be zero even for a non-empty list. That case,
        ' like an empty list, returns Failure with the origin instead of dividing by zero.
        If MassSum <> 0 Then
            For Each item As RhinoObject In Me
                Dim MPData = MassPointData.GetMassPointData(item)
                Dim Pt = New Point3d
                ' A single failed location lookup aborts the whole calculation. It returns before
                ' Location is assigned, so the caller's value is kept.
                If MassPointData.GetTrueLocation(item, doc, Pt) = False Then Return Result.Failure
                Tox = Tox + (Pt.X * Convert.ToDouble(MPData.GetMass(True)))
                Toy = Toy + (Pt.Y * Convert.ToDouble(MPData.GetMass(True)))
                Toz = Toz + (Pt.Z * Convert.ToDouble(MPData.GetMass(True)))
            Next
            ' The division happens only after every weighted coordinate is summed, using the same
            ' total that was checked for zero above.
            Tox = Tox / Convert.ToDouble(MassSum)
            Toy = Toy / Convert.ToDouble(MassSum)
            Toz = Toz / Convert.ToDouble(MassSum)
            Location = New Point3d(Tox, Toy, Toz)
            Return Result.Success
        Else
            Location = New Point3d(0, 0, 0)
            Return Result.Failure
        End If
    End Function

End Class
#End Region
