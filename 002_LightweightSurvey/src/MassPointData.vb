' Stores a mass point's survey properties as Rhino user data attached to a point object, and
' computes, saves and reports on them. Each instance travels with its point's geometry. Write and
' Read move it through an archivable dictionary, OnDuplicate copies it when Rhino copies the
' object, and CheckMassPoint and GetMassPointData recover it from an object. Mass is derived from
' the unit type, the dimensions, the quantity and the per-unit value, and can be scaled by the
' type multiplier. Shared functions collect points on sub-layers of the "Mass Points" layer, shift
' them into their deck's frame with GetTrueLocation, and build report tables. The relocation
' functions replace a point with a new one carrying a copy of its data, and picture names are
' resolved against a folder placed beside the saved model file.
Imports System.IO
Imports Newtonsoft.Json
Imports Rhino
Imports Rhino.Commands
Imports Rhino.Geometry
Imports Rhino.DocObjects
Imports Rhino.UI

''' <summary>
''' Rhino identifies this user data type in saved files by the class GUID, so changing it stops
''' existing files from reading back into this class.
''' </summary>
<System.Runtime.InteropServices.Guid("BDF4E119-0AB2-4BB3-81A6-42ABF0173A5B")>
Public Class MassPointData
    Inherits Rhino.DocObjects.Custom.UserData


#Region "Declaration"

    ''' <summary>
    ''' Selects which mass formula GetMass and GetMassFormula apply; data read without a stored unit
    ''' type also ends up Unitary.
    ''' </summary>
    Private _UnitType As MassPointUnitType = MassPointUnitType.Unitary
    ''' <summary>
    ''' Its Name decides which report table the point lands in, and the sign of its Multiplier sets
    ''' the point colour in AddMassPointObject.
    ''' </summary>
    Private _MPType As LWS_TypeList.MasspointType
    Private _DeckName As String
    Private _RoomName As String
    ''' <summary>
    ''' Count of identical items; it is a factor in every unit-type formula, so zero gives zero
    ''' mass.
    ''' </summary>
    Private _Qty As Decimal
    Private _Name As String
    ''' <summary>
    ''' Dimensions in metres, used according to the unit type: none for Unitary, the first for
    ''' LineicMeters, two for SquareMeters, all three for CubicMeters.
    ''' </summary>
    Private _FirstDimension As Decimal
    Private _SecondDimension As Decimal
    Private _ThirdDimension As Decimal
    ''' <summary>
    ''' Holds bare file names or full paths; GetPicturePath resolves each entry to an actual file
    ''' when one is needed.
    ''' </summary>
    Private _PictureNames As New List(Of String)
    ''' <summary>
    ''' Mass per unit (kg, kg/m, kg/m² or kg/m³, depending on the unit type), exposed as
    ''' LocalMassValue.
    ''' </summary>
    Private _MassValue As Decimal
    ''' <summary>
    ''' Id of a separate document object linked to this point; MassPointObjRelocate deletes it
    ''' together with the point when moving.
    ''' </summary>
    Private _AnnotationID As Guid


#End Region

    ''' <summary>
    ''' Error is 0 and Valid is 1, so callers test CheckMassPoint(...) &gt; 0 to mean valid.
    ''' </summary>
    Public Enum MassPointStatus As Integer
        [Error] = 0
        Valid = 1
    End Enum


    ''' <summary>
    ''' Stored in files as its integer value, so the numbering must stay stable for saved models to
    ''' read back with the same unit.
    ''' </summary>
    Public Enum MassPointUnitType As Integer
        Unitary = 0
        LineicMeters = 1
        SquareMeters = 2
        CubicMeters = 3
    End Enum

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal DeckName As String)
        MyBase.New()
        _DeckName = DeckName
    End Sub

#End Region

#Region "Rhino UserData Overrides"

    Public Overrides ReadOnly Property Description As String
        Get
            Return "Mass Point Properties"
        End Get
    End Property

    ''' <summary>
    ''' Builds "Deck-Room-Name" with "Undefined" for any blank part, e.g. deck "D1", blank room,
    ''' name "Pump" gives "D1-Undefined-Pump"; used as picture captions and as the stem of relocated
    ''' picture file names.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("{0}-{1}-{2}", IIf(String.IsNullOrWhiteSpace(DeckName), "Undefined", DeckName).ToString, IIf(String.IsNullOrWhiteSpace(RoomName), "Undefined", RoomName).ToString, IIf(String.IsNullOrWhiteSpace(Name), "Undefined", Name).ToString)
    End Function

    ''' <summary>
    ''' Always true, so the data is saved with the document whenever its object is.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldWrite As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Rhino calls this when the owning object is copied; fields are read through the source's
    ''' properties, so the PictureNames getter gives a non-null list.
    ''' </summary>
    Protected Overrides Sub OnDuplicate(ByVal source As Rhino.DocObjects.Custom.UserData)
        Dim src As MassPointData = TryCast(source, MassPointData)
        If src IsNot Nothing Then
            _Qty = src.Qty
            _Name = src.Name
            _FirstDimension = src.FirstDimension
            _SecondDimension = src.SecondDimension
            _ThirdDimension = src.ThirdDimension
            _DeckName = src.DeckName
            _RoomName = src.RoomName
            _PictureNames = src.PictureNames
            _MPType = src.MPType
            _UnitType = src.UnitType
            _MassValue = src.LocalMassValue
            _AnnotationID = src.AnnotationID
        End If
    End Sub

    ''' <summary>
    ''' Each key is optional except DeckName; a missing key falls back to a default, so files
    ''' written with fewer keys still load. Any conversion failure inside the Try shows a message
    ''' and returns False.
    ''' </summary>
    Protected Overrides Function [Read](ByVal archive As Rhino.FileIO.BinaryArchiveReader) As Boolean
        Dim dict As Rhino.Collections.ArchivableDictionary

        dict = archive.ReadDictionary()
        Try

            ' A missing id leaves Guid.Empty; a stored string that is not a valid GUID throws and
            ' ends the read through the Catch.
            If dict.ContainsKey("AnnotationID") Then
                _AnnotationID = New Guid(TryCast(dict("AnnotationID"), String))
            Else
                _AnnotationID = Nothing
            End If

            ' Deck name is the only required key: without it the data is rejected so the point
            ' never carries an unknown deck.
            If dict.ContainsKey("DeckName") Then
                _DeckName = TryCast(dict("DeckName"), String)
            Else
                MsgBox("LWS failed to read object data:" + vbCrLf +
                       "Deck name is missing", MsgBoxStyle.OkOnly, "LWS_ERROR")
                Return False
            End If

            If dict.ContainsKey("Quantity") Then
                ' Stored as Single by Write, converted back to Decimal here.
                _Qty = CDec(dict("Quantity"))
            Else
                _Qty = 1
            End If

            If dict.ContainsKey("LocalName") Then
                _Name = TryCast(dict("LocalName"), String)
            Else
                _Name = ""
            End If

            If dict.ContainsKey("FirstDimension") Then
                _FirstDimension = CDec(dict("FirstDimension"))
            Else
                ' Nothing for a Decimal is 0, so a missing dimension reads as 0.
                _FirstDimension = Nothing
            End If

            If dict.ContainsKey("SecondDimension") Then
                _SecondDimension = CDec(dict("SecondDimension"))
            Else
                _SecondDimension = Nothing
            End If

            If dict.ContainsKey("ThirdDimension") Then
                _ThirdDimension = CDec(dict("ThirdDimension"))
            Else
                _ThirdDimension = Nothing
            End If


            If dict.ContainsKey("RoomName") Then
                _RoomName = TryCast(dict("RoomName"), String)
            Else
                _RoomName = ""
            End If


            ' TryCast yields Nothing when the stored value is not a List(Of String), which sends
            ' control to the CSV fallback below.
            If dict.ContainsKey("PicturePaths") Then
                _PictureNames = TryCast(dict("PicturePaths"), List(Of String))
            End If

            ' Falls back to the joined string when the list is absent, of another type, or empty.
            If _PictureNames Is Nothing OrElse _PictureNames.Count = 0 Then
                'we're likely older version or deviate version
                _PictureNames = New List(Of String)
                If dict.ContainsKey("PicturePathsCSV") Then
                    Dim pictureNamesCSV As String = TryCast(dict("PicturePathsCSV"), String)
                    ' Write joins names with "##", so splitting on single '#' yields empty pieces
                    ' that are dropped, e.g. "a.jpg##b.jpg##" gives a.jpg, "", b.jpg, "", "" and
                    ' keeps a.jpg and b.jpg.
                    For Each pictureName As String In pictureNamesCSV.Split(New Char() {"#"c})
                        If pictureName <> "" Then
                            _PictureNames.Add(pictureName)
                        End If
                    Next
                End If
            End If


            ' Both keys are required together; if either is missing the type becomes "Unknown"
            ' with multiplier 1.
            If dict.ContainsKey("TypeName") And dict.ContainsKey("TypeMultiplier") Then
                _MPType = New LWS_TypeList.MasspointType With {.Name = TryCast(dict("TypeName"), String), .Multiplier = CShort(dict("TypeMultiplier"))}
            Else
                _MPType = New LWS_TypeList.MasspointType With {.Name = "Unknown", .Multiplier = 1}
            End If


            ' Older data without a unit type is unitary.
            If dict.ContainsKey("UnitType") Then
                ' The stored integer maps directly to the enum, matching CInt(_UnitType) in Write.
                _UnitType = CType(CInt(dict("UnitType")), MassPointUnitType)
            Else
                _UnitType = MassPointUnitType.Unitary
            End If

            If dict.ContainsKey("LocalMassValue") Then
                _MassValue = CDec(dict("LocalMassValue"))
            Else
                _MassValue = Nothing
            End If

        Catch ex As Exception
            MsgBox("LWS failed to read object data:" + vbCrLf +
                       ex.Message, MsgBoxStyle.OkOnly, "LWS_ERROR")
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Marked obsolete with error set, so any call to it fails to compile.
    ''' </summary>
    <Obsolete("Feature disabled - needs to be fixed", True)>
    Friend Shared Sub RelocateModelPictures(doc As RhinoDoc)


    End Sub


    ''' <summary>
    ''' Writes every field into a version-1 dictionary named "LWSProperties"; Read looks up the same
    ''' key names, so keys must stay in step between the two.
    ''' </summary>
    Protected Overrides Function Write(ByVal archive As Rhino.FileIO.BinaryArchiveWriter) As Boolean

        Dim dict As New Rhino.Collections.ArchivableDictionary(1, "LWSProperties")

        dict.Set("AnnotationID", _AnnotationID.ToString)
        ' Decimals are stored as Single, so values are kept only to single-precision when the file
        ' is reopened.
        dict.Set("Quantity", CSng(_Qty))
        dict.Set("LocalName", _Name)
        dict.Set("FirstDimension", CSng(_FirstDimension))
        dict.Set("SecondDimension", CSng(_SecondDimension))
        dict.Set("ThirdDimension", CSng(_ThirdDimension))
        dict.Set("DeckName", _DeckName)
        dict.Set("RoomName", _RoomName)
        ' Picture names are saved twice, as the list and as a "##"-joined string, and Read uses
        ' the string only when the list cannot be recovered.
        dict.Set("PicturePaths", _PictureNames)
        Dim pictureNamesCSV As String = ""
        For Each pictureName As String In _PictureNames
            pictureNamesCSV += pictureName + "##"
        Next
        dict.Set("PicturePathsCSV", pictureNamesCSV)
        dict.Set("TypeName", _MPType.Name)
        dict.Set("TypeMultiplier", _MPType.Multiplier)
        dict.Set("LocalMassValue", CSng(_MassValue))
        dict.Set("UnitType", CInt(_UnitType))
        archive.WriteDictionary(dict)
        Return True
    End Function

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The properties below are plain accessors over the fields, except PictureNames, which
    ''' normalises its input.
    ''' </summary>
    Public Property UnitType As MassPointUnitType
        Get
            Return _UnitType
        End Get
        Set(ByVal value As MassPointUnitType)
            _UnitType = value
        End Set
    End Property

    Public Property MPType As LWS_TypeList.MasspointType
        Get
            Return _MPType
        End Get
        Set(ByVal value As LWS_TypeList.MasspointType)
            _MPType = value
        End Set
    End Property

    Public Property DeckName As String
        Get
            Return _DeckName
        End Get
        Set(ByVal value As String)
            _DeckName = value
        End Set
    End Property

    Public Property RoomName As String
        Get
            Return _RoomName
        End Get
        Set(ByVal value As String)
            _RoomName = value
        End Set
    End Property


    Public Property Qty As Decimal
        Get
            Return _Qty
        End Get
        Set(ByVal value As Decimal)
            _Qty = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property FirstDimension As Decimal
        Get
            Return _FirstDimension
        End Get
        Set(ByVal value As Decimal)
            _FirstDimension = value
        End Set
    End Property

    Public Property SecondDimension As Decimal
        Get
            Return _SecondDimension
        End Get
        Set(ByVal value As Decimal)
            _SecondDimension = value
        End Set
    End Property

    Public Property ThirdDimension As Decimal
        Get
            Return _ThirdDimension
        End Get
        Set(ByVal value As Decimal)
            _ThirdDimension = value
        End Set
    End Property

    ''' <summary>
    ''' Getter creates an empty list on first use, so callers never receive Nothing.
    ''' </summary>
    Public Property PictureNames As List(Of String)
        Get
            'This section is dedicated to use only file name
            If _PictureNames Is Nothing Then
                _PictureNames = New List(Of String)
            End If
            Return _PictureNames
        End Get
        Set(ByVal value As List(Of String))
            ' Setter always builds a new list, so the caller's list is not kept; entries that name
            ' an existing file are reduced to their file name, others are kept as given.
            _PictureNames = New List(Of String)
            For Each CSP As String In value
                If My.Computer.FileSystem.FileExists(CSP) Then
                    'CASE File: the file name is extracted to "CSP File 1"
                    _PictureNames.Add(My.Computer.FileSystem.GetName(CSP))
                Else
                    'CASE Anything else: consider that it's already a file name
                    _PictureNames.Add(CSP)
                End If
            Next

        End Set
    End Property

    ''' <summary>
    ''' Takes the model file name without its extension and appends "-Pictures", e.g. "hull.3dm"
    ''' gives "hull-Pictures"; the name must contain a dot because Remove is given the index of the
    ''' last one.
    ''' </summary>
    Public Shared Function GetModelPictureDirectoryShortName(doc As RhinoDoc) As String


        Return My.Computer.FileSystem.GetName(doc.Path).Remove(My.Computer.FileSystem.GetName(doc.Path).LastIndexOf(".")) + "-Pictures"

    End Function

    ''' <summary>
    ''' Returns an empty string for a missing document or an unsaved one with no path; otherwise the
    ''' picture folder sits next to the model file.
    ''' </summary>
    Public Shared Function GetModelPictureDirectory(doc As RhinoDoc) As String

        If doc Is Nothing OrElse doc.Path Is Nothing Then
            Return String.Empty
        Else

            Return IO.Path.Combine(My.Computer.FileSystem.GetFileInfo(doc.Path).DirectoryName, GetModelPictureDirectoryShortName(doc))

        End If

    End Function


    ''' <summary>
    ''' Renames each picture to "&lt;ToString()&gt;_&lt;index as two hex digits&gt;.jpg" in the
    ''' model picture folder, e.g. the tenth picture of "D1-Undefined-Pump" becomes
    ''' "D1-Undefined-Pump_0A.jpg". Nothing happens for an unsaved model.
    ''' </summary>
    Public Sub RelocatePictures(doc As RhinoDoc)
        'copy or move pictures to model picture directory, named so uniquely
        'assumes doc is saved - it has a path
        Dim rootPath As String = GetModelPictureDirectory(doc)
        If Not String.IsNullOrEmpty(rootPath) Then
            If Not IO.Directory.Exists(rootPath) Then
                IO.Directory.CreateDirectory(rootPath)
            End If

            Dim relocatedPictureNames As List(Of String) = New List(Of String)
            Dim index As Integer = 0
            For Each pictureName As String In _PictureNames
                ' The current location is resolved first, so entries stored as bare names or as
                ' paths outside the folder are both handled.
                Dim oldPicturePath As String = GetPicturePath(doc, pictureName)
                ' Incremented before use, so numbering starts at 01 and follows list order;
                ' reordering pictures changes their target names.
                index += 1
                Dim newPicturePath As String = IO.Path.Combine(rootPath, ToString() + "_" + index.ToString("X2") + ".jpg")
                If IO.File.Exists(oldPicturePath) AndAlso Not Equals(oldPicturePath, newPicturePath) Then
                    'relocate

                    Try
                        ' Move is tried first; if it throws (e.g. target exists or source locked),
                        ' a copy is attempted, and if that also fails the old name is kept, so the
                        ' list always keeps one entry per picture.
                        IO.File.Move(oldPicturePath, newPicturePath)
                        relocatedPictureNames.Add(IO.Path.GetFileName(newPicturePath))
                    Catch
                        Try
                            IO.File.Copy(oldPicturePath, newPicturePath)
                            relocatedPictureNames.Add(IO.Path.GetFileName(newPicturePath))
                        Catch
                            'leave untouched
                            relocatedPictureNames.Add(pictureName)
                        End Try

                    End Try

                Else
                    ' A picture already in place, or whose file is missing, keeps its name.
                    relocatedPictureNames.Add(pictureName)
                End If

            Next

            ' Assigned through the property setter, which turns any entry that is an existing full
            ' path into its file name.
            PictureNames = relocatedPictureNames

        End If
    End Sub

    ''' <summary>
    ''' Returns one resolved path per stored name, in the same order, including names that could not
    ''' be found.
    ''' </summary>
    Public Function GetPicturePaths(doc As RhinoDoc) As List(Of String)
        Dim result As List(Of String) = New List(Of String)()
        For Each pictureName As String In _PictureNames
            Dim pictureFullName As String = GetPicturePath(doc, pictureName)
            result.Add(pictureFullName)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Resolution order: an existing path as given, then the file name inside the model picture
    ''' folder, then the first match anywhere under the user's Pictures folder, and finally the
    ''' input unchanged.
    ''' </summary>
    Public Function GetPicturePath(doc As RhinoDoc, PictureName As String) As String
        'File.Exists returns false for empty
        'File.Exists returns false for null

        Dim modelPictureDirectory As String = GetModelPictureDirectory(doc)

        If File.Exists(PictureName) Then
            'probably full path, therefore means figure is not in model picture directory
            Return PictureName
        Else
            Dim modelPicturePath As String = System.IO.Path.GetFileName(PictureName)
            ' When the model is unsaved the folder is empty and Combine returns just the file
            ' name, which is then checked as a relative path.
            Dim modelFullPicturePath As String = IO.Path.Combine(modelPictureDirectory, modelPicturePath)

            If File.Exists(modelFullPicturePath) Then
                'file is already in pictures directory
                Return modelFullPicturePath
            Else
                'search anywhere in pictures for filename
                Dim searchResults As New List(Of String)
                ' Recursive search of the whole Pictures folder; only the first hit is used when
                ' several files share the name.
                searchResults.AddRange(My.Computer.FileSystem.GetFiles(My.Computer.FileSystem.SpecialDirectories.MyPictures, Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, modelPicturePath))
                modelFullPicturePath = If(searchResults.Count > 0, searchResults(0), "")

                If File.Exists(modelFullPicturePath) Then
                    Return modelFullPicturePath
                Else
                    'completely unknown, so just exactly what we're given
                    Return PictureName
                End If

            End If
        End If
    End Function


    Public Property LocalMassValue As Decimal
        Get
            Return _MassValue
        End Get
        Set(ByVal value As Decimal)
            _MassValue = value
        End Set
    End Property

    Public Property AnnotationID As Guid
        Get
            Return _AnnotationID
        End Get
        Set(ByVal value As Guid)
            _AnnotationID = value
        End Set
    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Fills two parallel lists in which each image has the caption at the same index, the point's
    ''' ToString; missing files and files that fail to load as images are skipped for both lists.
    ''' </summary>
    Public Shared Sub ExtractProjectPictures(doc As RhinoDoc, ByRef PictureCaptions As List(Of String), ByRef Pictures As List(Of Image))
        PictureCaptions = New List(Of String)
        Pictures = New List(Of Image)

        For Each moObj In GetExistingMassPoints(doc)
            Dim ud = GetMassPointData(moObj)
            For Each pictureName In ud.GetPicturePaths(doc)
                If File.Exists(pictureName) Then
                    Dim img As Image
                    Try
                        img = Image.FromFile(pictureName)
                    Catch ex As Exception
                        Continue For
                    End Try
                    Pictures.Add(img)
                    PictureCaptions.Add(ud.ToString)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds one table per known mass point type, an extra table for the points returned by the
    ''' empty-name type filter when there are any, and a final "GLOBAL RESULTS" table over all
    ''' points.
    ''' </summary>
    Public Shared Function CreateDataReport(doc As RhinoDoc, AddRowWithResults As Boolean) As DataSet
        Dim ds = New DataSet
        ' Reused as the output of each GetGCenterLocation call, so each total row reads the value
        ' just written.
        Dim guessed_loc As Point3d = Nothing

        Dim existingRooms As New List(Of String)
        Dim existingMassPointObjList As MassPointObjList = GetExistingMassPoints(doc, existingRooms)

        For Each typeItem As LWS_TypeList.MasspointType In LWS_TypeList.ReadMPTypes.Items
            Dim tbl As DataTable
            tbl = New DataTable()
            tbl.TableName = typeItem.Name

            tbl.Columns.Add("Deck", GetType(String))
            tbl.Columns.Add("Name", GetType(String))
            tbl.Columns.Add("Room", GetType(String))
            tbl.Columns.Add("Mass", GetType(String))
            tbl.Columns.Add("X", GetType(String))
            tbl.Columns.Add("Y", GetType(String))
            tbl.Columns.Add("Z", GetType(String))
            tbl.Columns.Add("Pictures", GetType(List(Of String)))

            ' Rows are grouped by matching the type name from the type list against each point's
            ' stored type.
            Dim moList As MassPointObjList = existingMassPointObjList.FilterByMassType(typeItem.Name)

            For Each ro As RhinoObject In moList
                Dim ud_lws = GetMassPointData(ro)

                Dim MassLoc_global_mm As Point3d = Nothing

                ' Points whose location cannot be resolved, including those just reassigned to a
                ' deck, are left out of the rows.
                If GetTrueLocation(ro, doc, MassLoc_global_mm) = True Then
                    tbl.Rows.Add(ud_lws.DeckName,
                                 ud_lws.Name,
                                 ud_lws.RoomName,
                                 ud_lws.GetMassWithUnit(),
                                 Math.Round(MassLoc_global_mm.X, 3),
                                 Math.Round(MassLoc_global_mm.Y, 3),
                                 Math.Round(MassLoc_global_mm.Z, 3),
                                 ud_lws.GetPicturePaths(doc))
                End If
            Next
            ' The total row carries the summed mass and the centre location, or "ERROR" in the
            ' coordinate columns when the centre cannot be computed; it supplies no Pictures
            ' value, so that cell stays empty.
            If AddRowWithResults = True Then
                Dim centerResult As Rhino.Commands.Result

                centerResult = moList.GetGCenterLocation(guessed_loc, doc)


                If centerResult = Rhino.Commands.Result.Success Then

                    tbl.Rows.Add(Nothing, "Total", Nothing, moList.GetMassSumWithUnit, Math.Round(guessed_loc.X, 3), Math.Round(guessed_loc.Y, 3), Math.Round(guessed_loc.Z, 3))
                Else
                    tbl.Rows.Add(Nothing, "Total", Nothing, moList.GetMassSumWithUnit, "ERROR", "ERROR", "ERROR")
                End If
            End If

            ds.Tables.Add(tbl)

        Next

        Dim moList_wrong_masstype As MassPointObjList = existingMassPointObjList.FilterByMassType("")
        If moList_wrong_masstype IsNot Nothing Then
            If moList_wrong_masstype.Count > 0 Then

                ' This table has an extra leading "Type" column showing the stored type name, so
                ' its total row starts with one more empty value than the per-type tables.
                Dim tbl = New DataTable()
                tbl.TableName = "Err. - Wrong MassPoint type"
                tbl.Columns.Add("Type", GetType(String))
                tbl.Columns.Add("Deck", GetType(String))
                tbl.Columns.Add("Name", GetType(String))
                tbl.Columns.Add("Room", GetType(String))
                tbl.Columns.Add("Mass", GetType(String))
                tbl.Columns.Add("X", GetType(String))
                tbl.Columns.Add("Y", GetType(String))
                tbl.Columns.Add("Z", GetType(String))
                tbl.Columns.Add("Pictures", GetType(List(Of String)))

                For Each ro As RhinoObject In moList_wrong_masstype
                    Dim ud_lws = GetMassPointData(ro)

                    Dim MassLoc_global_mm As Point3d = Nothing

                    If GetTrueLocation(ro, doc, MassLoc_global_mm) = True Then
                        tbl.Rows.Add(ud_lws.MPType.Name, ud_lws.DeckName,
                                     ud_lws.Name,
                                     ud_lws.RoomName,
                                     ud_lws.GetMassWithUnit(),
                                     Math.Round(MassLoc_global_mm.X, 3),
                                     Math.Round(MassLoc_global_mm.Y, 3),
                                     Math.Round(MassLoc_global_mm.Z, 3),
                                     ud_lws.GetPicturePaths(doc))
                    End If
                Next

                If AddRowWithResults = True Then
                    Dim centerResult As Rhino.Commands.Result

                    centerResult = moList_wrong_masstype.GetGCenterLocation(guessed_loc, doc)


                    If centerResult = Rhino.Commands.Result.Success Then
                        tbl.Rows.Add(Nothing, Nothing, "Total", Nothing, moList_wrong_masstype.GetMassSumWithUnit, Math.Round(guessed_loc.X, 3), Math.Round(guessed_loc.Y, 3), Math.Round(guessed_loc.Z, 3))
                    Else
                        tbl.Rows.Add(Nothing, Nothing, "Total", Nothing, moList_wrong_masstype.GetMassSumWithUnit, "ERROR", "ERROR", "ERROR")
                    End If
                End If
                ds.Tables.Add(tbl)
            End If
        End If

        Dim global_results_tbl = New DataTable()
        global_results_tbl.TableName = "GLOBAL RESULTS"
        global_results_tbl.Columns.Add("Name", GetType(String))
        global_results_tbl.Columns.Add("Mass", GetType(String))
        global_results_tbl.Columns.Add("X", GetType(String))
        global_results_tbl.Columns.Add("Y", GetType(String))
        global_results_tbl.Columns.Add("Z", GetType(String))
        Dim GCenterResult As Rhino.Commands.Result


        ' The global centre and mass sum cover every collected point regardless of type.
        GCenterResult = existingMassPointObjList.GetGCenterLocation(guessed_loc, doc)

        If GCenterResult = Rhino.Commands.Result.Success Then
            global_results_tbl.Rows.Add("Total", existingMassPointObjList.GetMassSumWithUnit, Math.Round(guessed_loc.X, 3), Math.Round(guessed_loc.Y, 3), Math.Round(guessed_loc.Z, 3))
        Else
            global_results_tbl.Rows.Add("Total", existingMassPointObjList.GetMassSumWithUnit, "ERROR", "ERROR", "ERROR")
        End If

        ds.Tables.Add(global_results_tbl)


        Return ds

    End Function

    ''' <summary>
    ''' Mirrors the product in GetMass as readable text, e.g. LineicMeters with first dimension 2.5,
    ''' quantity 3 and value 10 gives "2.5m x 3 x 10kg/m"; the multiplier is never shown.
    ''' </summary>
    Public Function GetMassFormula() As String


        If UnitType = MassPointUnitType.Unitary Then
            Return Qty & " x " & LocalMassValue
        ElseIf UnitType = MassPointUnitType.LineicMeters Then
            Return FirstDimension & "m x " & Qty & " x " & LocalMassValue & "kg/m"
        ElseIf UnitType = MassPointUnitType.SquareMeters Then
            Return FirstDimension & "m x " & SecondDimension & "m x " & Qty & " x " & LocalMassValue & "kg/m²"
        ElseIf UnitType = MassPointUnitType.CubicMeters Then
            Return FirstDimension & "m x " & SecondDimension & "m x " & ThirdDimension & "m x " & Qty & " x " & LocalMassValue & "kg/m³"
        Else
            Return "Error"
        End If

    End Function

    ''' <summary>
    ''' Multiplies only the dimensions the unit type uses, e.g. SquareMeters with 2 m, 3 m, quantity
    ''' 4 and 5 kg/m² gives 120; with ConsiderMultiplier and multiplier -1 it gives -120. An
    ''' unlisted unit type yields 0.
    ''' </summary>
    Public Function GetMass(Optional ConsiderMultiplier As Boolean = False) As Decimal
        Dim total_mass As Decimal = Nothing
        Dim displayed_mass As Decimal = Nothing

        If UnitType = MassPointUnitType.Unitary Then
            total_mass = Qty * LocalMassValue
        ElseIf UnitType = MassPointUnitType.LineicMeters Then
            total_mass = FirstDimension * Qty * LocalMassValue
        ElseIf UnitType = MassPointUnitType.SquareMeters Then
            total_mass = FirstDimension * SecondDimension * Qty * LocalMassValue
        ElseIf UnitType = MassPointUnitType.CubicMeters Then
            total_mass = FirstDimension * SecondDimension * ThirdDimension * Qty * LocalMassValue
        End If

        If ConsiderMultiplier Then
            displayed_mass = CDec(_MPType.Multiplier) * total_mass
        Else
            displayed_mass = total_mass
        End If

        Return displayed_mass
    End Function

    Public Function GetMassWithUnit(Optional ConsiderMultiplier As Boolean = False) As String
        ' Rounds to two decimals and formats with group separators under the current culture, e.g.
        ' 1234.5 shows as "1,234.50 kg" under an English culture.
        Return Math.Round(GetMass(ConsiderMultiplier), 2).ToString("N2") & " kg"
    End Function

    ''' <summary>
    ''' Returns the point's location relative to its deck origin in X and Y only, with Z unchanged;
    ''' e.g. deck origin (1000, 200, 50) and point (1500, 250, 30) give (500, 50, 30).
    ''' </summary>
    Public Shared Function GetTrueLocation(ByVal MassPointObj As Rhino.DocObjects.RhinoObject, ByVal doc As Rhino.RhinoDoc, ByRef Location As Point3d) As Boolean
        Location = Nothing
        Dim plugin As LightweightSurvey.LightweightSurveyPlugIn

        ' Plugin instance is needed only to build the dialog prompt text below.
        plugin = Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))

        Dim MP_ud = TryCast(MassPointObj.Geometry.UserData.Find(GetType(MassPointData)), MassPointData)

        If MP_ud Is Nothing Then
            Return False
        End If

        Dim deckLayer As Layer = LWS_DeckLayerData.GetLayerFromDeckName(doc, MP_ud.DeckName)

        ' When the stored deck has no layer, the user must pick a deck; the point is then
        ' rewritten and moved to that deck's layer, but the function still returns False so this
        ' pass leaves the point out.
        If deckLayer Is Nothing Then

            Dim SelectedDeckName As String = ""
            Dim CurrentDeckLayerData = LWS_DeckLayerData.GetCurrentDeckLayerData(doc)
            If CurrentDeckLayerData Is Nothing Then
                Return False
            End If

            ' In VB a Nothing string compares equal to "", so cancelling the dialog reopens it
            ' until a deck is chosen.
            While SelectedDeckName = ""
                SelectedDeckName = Rhino.UI.Dialogs.ShowListBox("MassPoint Deck could not be found", "Select a deck for " & LWS_Common.GetAnnotationText(MassPointObj, plugin, doc), LWS_DeckLayerData.GetDecksAsStrings(doc), CurrentDeckLayerData.DeckName)
            End While

            MP_ud.DeckName = SelectedDeckName
            ' Stores the new deck name on the object before the layer move so both stay
            ' consistent.
            MP_ud.WriteToObject(MassPointObj)

            LWS_Common.SetLWSLayers("GetTrueLocation()", doc)
            Dim newindex As Integer = doc.Layers.FindByFullPath("Mass Points::" & SelectedDeckName, -1)
            If newindex = -1 Then
                ' Returns False, since Nothing converts to False in a Boolean function, when no
                ' layer path "Mass Points::<deck>" exists.
                Return Nothing
            Else
                MassPointObj.Attributes.LayerIndex = newindex
                MassPointObj.CommitChanges()
                Rhino.RhinoApp.WriteLine("Updating MassPoint's deck: " & SelectedDeckName)
            End If
            Return False
        End If

        Dim ud_DeckData As LWS_DeckLayerData = LWS_DeckLayerData.GetDeckData(deckLayer)

        ' Only X and Y are shifted by the deck origin, so heights stay in model coordinates.
        Dim ToGeometryBaseTransform As Transform = Transform.Translation(-ud_DeckData.OriginPoint3D.X, -ud_DeckData.OriginPoint3D.Y, 0)

        Dim MassPoint_Location As Point3d = (TryCast(MassPointObj.Geometry, Point)).Location
        MassPoint_Location.Transform(ToGeometryBaseTransform)

        Location = MassPoint_Location
        Return True

    End Function

    Public Sub WriteToObject(Obj As RhinoObject)
        WriteToObject(Obj, Me)
    End Sub

    ''' <summary>
    ''' Attaches the data to the object's geometry and commits so the document keeps the change.
    ''' </summary>
    Public Shared Sub WriteToObject(Obj As RhinoObject, MPData As MassPointData)
        Obj.Geometry.UserData.Add(MPData)
        Obj.CommitChanges()
    End Sub


    ''' <summary>
    ''' Thin wrapper that returns the attached data only when the object passes every CheckMassPoint
    ''' test, otherwise Nothing.
    ''' </summary>
    Public Shared Function GetMassPointData(Obj As RhinoObject) As MassPointData
        Dim MPointObj As Point
        Dim MPointData As MassPointData = Nothing

        Dim check As MassPointStatus = CheckMassPoint(Obj, MPointObj, MPointData)
        If check = MassPointStatus.Valid Then
            Return MPointData
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Checks in order: object present, point type, point geometry, attached data; the ByRef
    ''' outputs are filled as each step succeeds, so on failure they may be partly set.
    ''' </summary>
    Public Shared Function CheckMassPoint(Obj As RhinoObject, Optional ByRef MPointObj As Point = Nothing, Optional ByRef MPointData As MassPointData = Nothing) As MassPointStatus

        If Obj Is Nothing Then
            Return MassPointStatus.Error
        End If

        If Obj.ObjectType <> ObjectType.Point Then
            Return MassPointStatus.Error
        End If

        MPointObj = TryCast(Obj.Geometry, Point)

        If MPointObj Is Nothing Then
            Return MassPointStatus.Error
        End If

        MPointData = TryCast(Obj.Geometry.UserData.Find(GetType(MassPointData)), MassPointData)

        If MPointData Is Nothing Then
            Return MassPointStatus.Error
        End If

        Return MassPointStatus.Valid
    End Function

    ''' <summary>
    ''' Scans only layers whose parent is the top "Mass Points" layer, and keeps objects that are
    ''' selected and pass CheckMassPoint.
    ''' </summary>
    Public Shared Function GetSelectedMassPoints(ByVal doc As RhinoDoc) As MassPointObjList
        Dim MPOL As New MassPointObjList

        For Each lay As Layer In doc.Layers
            If doc.Layers.FindId(lay.ParentLayerId) = doc.Layers(doc.Layers.FindByFullPath("Mass Points", -1)) Then

                For Each ro As RhinoObject In doc.Objects.FindByLayer(lay)
                    If (ro.IsSelected(False) > 0) And CheckMassPoint(ro) > 0 Then
                        MPOL.Add(ro)
                    End If
                Next
            End If
        Next
        Return MPOL
    End Function

    ''' <summary>
    ''' Room names are gathered from every valid point on the mass point layers before the deck
    ''' filter, so the list covers all decks. A Nothing or empty filter matches every deck, since ""
    ''' and Nothing compare equal in VB.
    ''' </summary>
    Public Shared Function GetExistingMassPoints(doc As RhinoDoc, Optional ByRef ExistingRoomNames As List(Of String) = Nothing, Optional DeckNameFilter As String = Nothing) As MassPointObjList
        'collect existing
        ExistingRoomNames = New List(Of String)
        Dim existingMassPoints As New MassPointObjList

        For Each lay As Layer In doc.Layers
            If doc.Layers.FindId(lay.ParentLayerId) = doc.Layers(doc.Layers.FindByFullPath("Mass Points", -1)) Then
                For Each ro As RhinoObject In doc.Objects.FindByLayer(lay)
                    Dim recUserData As MassPointData = Nothing
                    If CheckMassPoint(ro, Nothing, recUserData) > 0 Then
                        If Not ExistingRoomNames.Contains(recUserData.RoomName) Then
                            ExistingRoomNames.Add(recUserData.RoomName)
                        End If
                        If DeckNameFilter = Nothing Or DeckNameFilter = recUserData.DeckName Then
                            'add mass point to returned list
                            existingMassPoints.Add(ro)
                        End If
                    End If
                Next
            End If
        Next

        Return existingMassPoints

    End Function


    ''' <summary>
    ''' Copies every property except the annotation id, which becomes Guid.Empty; picture names pass
    ''' through the setter, so the copy gets its own list.
    ''' </summary>
    Public Function Duplicate() As MassPointData

        Return New MassPointData() With {.Qty = Qty, .Name = Name, .FirstDimension = FirstDimension, .SecondDimension = SecondDimension, .ThirdDimension = ThirdDimension, .DeckName = DeckName, .RoomName = RoomName, .PictureNames = PictureNames, .MPType = MPType, .UnitType = UnitType, .LocalMassValue = LocalMassValue, .AnnotationID = Nothing}

    End Function

    ''' <summary>
    ''' Interactive entry point: picks one mass point, then hands over to the overload that asks for
    ''' the new location.
    ''' </summary>
    Public Shared Function MassPointObjRelocate(ByVal doc As RhinoDoc, Duplicate As Boolean) As Rhino.Commands.Result
        Dim LWS_Plugin As LightweightSurvey.LightweightSurveyPlugIn = Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))
        Dim massPointObj As RhinoObject = Nothing

        If LightweightSurvey.LWS_Select.PickOneMassPoint(doc, RunMode.Interactive, massPointObj, False) <> Rhino.Commands.Result.Success Then
            Return Rhino.Commands.Result.Failure
        End If
        Return MassPointObjRelocate(doc, Duplicate, massPointObj, False, LWS_Plugin)
    End Function

    ''' <summary>
    ''' Gets a location and up to two lengths from the custom getter in the model's units; the new
    ''' point keeps the original point's Z, since only the plan position is picked.
    ''' </summary>
    Public Shared Function MassPointObjRelocate(doc As RhinoDoc, Duplicate As Boolean, MassPointObj As Object, DisplayHelper As Boolean, LWS_Plugin As LightweightSurvey.LightweightSurveyPlugIn) As Result


        Dim GeneratorLoc As Point3d = Nothing

        Dim length1 As Double = 0
        Dim length2 As Double = 0

        Dim locationGetter As New LwsUtilities.CustomGet

        Dim CGS As Result = locationGetter.CustomGetLocation(GeneratorLoc, length1, length2, doc.ModelUnitSystem, DisplayHelper, LWS_Plugin)

        If CGS <> Result.Success Then
            Return Result.Failure
        End If
        ' The point keeps its own Z, as the pick is made in plan.
        GeneratorLoc.Z = CType(CType(MassPointObj, RhinoObject).Geometry, Rhino.Geometry.Point).Location.Z

        Return MassPointObjRelocate(doc, Duplicate, CType(MassPointObj, RhinoObject), GeneratorLoc, length1, length2)

    End Function

    ''' <summary>
    ''' Builds the replacement from a copy of the data: the first dimension is always set to
    ''' Length1, the second only when Length2 is non-zero (Nothing for a Double is 0).
    ''' </summary>
    Public Shared Function MassPointObjRelocate(ByVal doc As RhinoDoc, Duplicate As Boolean, MassPointObj As RhinoObject, NewLocation As Point3d, Length1 As Double, Length2 As Double) As Rhino.Commands.Result

        Dim udLWS As MassPointData = GetMassPointData(MassPointObj)
        Dim newUdLWS As MassPointData = udLWS.Duplicate
        newUdLWS.FirstDimension = Length1
        If Not Length2 = Nothing Then
            newUdLWS.SecondDimension = Length2
        End If

        ' The new point goes on the same layer as the original, so it stays on the same deck.
        AddMassPointObject(doc, newUdLWS, NewLocation, MassPointObj.Attributes.LayerIndex)

        ' When moving rather than duplicating, the linked annotation and the original point are
        ' deleted after the new point exists.
        If Not Duplicate Then
            doc.Objects.Delete(udLWS.AnnotationID, True)
            doc.Objects.Delete(MassPointObj.Id, True)
        End If
        TryCast(Rhino.UI.Panels.GetPanel(LWS_ResultPanel.ID, doc), LWS_ResultPanel)?.UpdateResults(doc)
        Return Result.Success

    End Function

    ''' <summary>
    ''' Adds a point carrying the given data, colours it by the sign of the type multiplier, selects
    ''' it, refreshes the result and selection panels, and records a copy of the data with the
    ''' plugin.
    ''' </summary>
    Public Shared Function AddMassPointObject(ByVal doc As RhinoDoc, udLWS As MassPointData, MassPointLocation As Point3d, LayerIndex As Integer) As RhinoObject


        Dim plugin As LightweightSurvey.LightweightSurveyPlugIn

        ' Layers are ensured first so that layer-based lookups elsewhere find them.
        LWS_Common.SetLWSLayers("AddMassPointObject", doc)

        plugin = Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))

        Dim ATT As Rhino.DocObjects.ObjectAttributes

        Dim massColor As Color
        ' Negative multipliers use the missing-mass colour (light green by default), positive ones
        ' the excess-mass colour (light red by default), and zero gives black.
        If udLWS.MPType.Multiplier < 0 Then
            massColor = plugin.Settings.GetColor("LWS_Setting_MissingMassColor", Color.FromArgb(128, 255, 128))
        ElseIf udLWS.MPType.Multiplier > 0 Then
            massColor = plugin.Settings.GetColor("LWS_Setting_ExcessMassColor", Color.FromArgb(255, 128, 128))
        Else
            massColor = Color.Black
        End If

        ATT = New Rhino.DocObjects.ObjectAttributes() With {.LayerIndex = LayerIndex, .ColorSource = ObjectColorSource.ColorFromObject, .ObjectColor = massColor}
        Dim MPointGuid As Guid = doc.Objects.AddPoint(MassPointLocation, ATT)

        Dim MPointObj = doc.Objects.Find(MPointGuid)
        MPointObj.Select(True, True)

        ' Data is attached after the point is in the document, so panels updated below already see
        ' it on the object.
        MPointObj.Geometry.UserData.Add(udLWS)
        Dim resultPanel = TryCast(Rhino.UI.Panels.GetPanel(LWS_ResultPanel.ID, doc), LWS_ResultPanel)
        If resultPanel IsNot Nothing Then
            resultPanel.UpdateResults(doc)
        End If

        Dim mppanel As LWS_SelectedMPPanel = TryCast(Rhino.UI.Panels.GetPanel(LWS_SelectedMPPanel.ID, doc), LWS_SelectedMPPanel)
        If mppanel IsNot Nothing Then
            mppanel.UpdateDisplayFromMassPoint(New List(Of RhinoObject)({MPointObj}), doc)
        End If

        ' The plugin receives a separate copy, so later edits to the point's data do not change
        ' what was recorded there.
        plugin.AddMPToDocExistingValues(doc, udLWS.Duplicate, MassPointLocation)

        doc.Views.Redraw()

        Return MPointObj
    End Function


#End Region

End Class
