''' <summary>
''' Holds a list of named mass point types, each with a multiplier of +1 or -1, and stores it as a
''' binary file in the application's folder. A new list starts with two default types. ReadMPTypes
''' loads the file through a binder limited to this class and its item types. It returns defaults on
''' any read error, and creates the file with defaults when it is absent. WriteMPTypes overwrites
''' the file.
''' </summary>
<Serializable>
Public Class LWS_TypeList

    Private MasspointTypeItems As List(Of MasspointType)

    Public Shared ReadOnly Property MassPointTypesFilePath As String
        Get
            Return My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "MPTypes.Lwsinf")
        End Get
    End Property

    Public ReadOnly Property Items As List(Of MasspointType)
        Get
            Return MasspointTypeItems
        End Get
    End Property

    <Serializable>
    Structure MasspointType
        Public Name As String
        Public Multiplier As Short
    End Structure

    Private NotInheritable Class TypeListBinder
        Inherits Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Maps each type name found in the stream to a local type. Any other name raises
        ''' SerializationException, which ReadMPTypes catches, returning a default list.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim ItemTypeName As String = GetType(MasspointType).FullName
            If typeName = GetType(LWS_TypeList).FullName Then Return GetType(LWS_TypeList)
            If typeName = ItemTypeName Then Return GetType(MasspointType)
            If typeName = ItemTypeName & "[]" Then Return GetType(MasspointType())
            ' A generic List name embeds the item's assembly-qualified name after a comma, so only
            ' the prefix up to the item type name is compared.
            If typeName.StartsWith("System.Collections.Generic.List`1[[" & ItemTypeName & ",", StringComparison.Ordinal) Then Return GetType(List(Of MasspointType))
            Throw New Runtime.Serialization.SerializationException("Unexpected type in Mass Points Types file: " & typeName)
        End Function
    End Class

    Public Sub New()
        MasspointTypeItems = New List(Of MasspointType)
        Add("Masses Manquantes", -1)
        Add("Masses en Trop", 1)
    End Sub

    Public Function GetMPMultiplier(ByVal Name As String) As Short
        For Each item In MasspointTypeItems
            If item.Name = Name Then Return item.Multiplier
        Next
        ' Returning Nothing from a Short function gives 0, so an unknown name yields 0, unlike the
        ' stored +1 or -1.
        Return Nothing
    End Function

    Public Sub Add(ByVal Name As String, ByVal Multiplier As Short)
        ' Removing first keeps names unique: adding an existing name replaces its entry and moves
        ' it to the end.
        Remove(Name)
        Dim NewItem As MasspointType

        NewItem.Name = Name
        ' Only the sign is kept: 5 and 0 become 1, and -3 becomes -1.
        If Multiplier >= 0 Then
            NewItem.Multiplier = 1
        Else
            NewItem.Multiplier = -1
        End If
        MasspointTypeItems.Add(NewItem)
    End Sub

    Public Function GetByName(ByVal Name As String) As MasspointType
        Dim EmptyItem As MasspointType
        EmptyItem.Name = ""
        EmptyItem.Multiplier = Nothing
        ' An empty or unknown name gives an item with an empty Name and Multiplier 0.
        If Name = "" Then Return EmptyItem
        For Each item In MasspointTypeItems
            If item.Name = Name Then Return item
        Next
        Return EmptyItem
    End Function

    Public Sub Remove(ByVal Name As String)
        For Each item In MasspointTypeItems
            If item.Name = Name Then
                ' Returning at once stops the For Each from going on over a list it just changed;
                ' Add keeps names unique, so there is at most one match.
                MasspointTypeItems.Remove(item)
                Return
            End If
        Next
    End Sub

    Public Shared Sub WriteMPTypes(ByVal MyMassPointTypeList As LWS_TypeList)
        Dim fs As System.IO.Stream = IO.File.Create(MassPointTypesFilePath)
        Dim serializer As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        serializer.Serialize(fs, MyMassPointTypeList)
        fs.Close()
    End Sub

    Public Shared Function ReadMPTypes() As LWS_TypeList
        If IO.File.Exists(MassPointTypesFilePath) Then
            Dim fs As System.IO.Stream = IO.File.OpenRead(MassPointTypesFilePath)
            Try
                Dim deserializer As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                deserializer.Binder = New TypeListBinder
                Dim result As LWS_TypeList = CType(deserializer.Deserialize(fs), LWS_TypeList)
                fs.Close()
                Return result
            Catch ex As Exception
                ' Error reading Mass Points Types, returning default types
                fs.Close()
                Return New LWS_TypeList
            End Try
        Else
            ' With no file yet, the defaults are written so the next read finds one.
            Dim Mytypes As New LWS_TypeList
            WriteMPTypes(Mytypes)
            Return Mytypes
        End If
    End Function
End Class
