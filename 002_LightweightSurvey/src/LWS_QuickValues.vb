' Holds the quick-pick lists of names, offsets, masses and quantities used for mass points, and
' persists them with BinaryFormatter in a file next to the application. ReadMPQuickValues loads
' that file through a binder that limits which types can be created, and replaces a missing or
' unreadable file with a freshly written empty instance. Names are kept unique ignoring case and
' numbers unique by exact value. Merge combines two instances and places the primary's items
' first.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

<Serializable> Public Class LWS_QuickValues
    ''' <summary>
    ''' Prefix of generated default names; QuickNames hides names starting with it, and
    ''' NextDefaultName counts them.
    ''' </summary>
    Private Const NeutralName = "Unnamed "
    Public Shared ReadOnly Property MassPointQuickNameListFilePath As String
        Get
            Return My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "MPQuickDefaultValues.Lwsinf")
        End Get
    End Property

    ''' <summary>
    ''' Merge reads through QuickNames, so generated "Unnamed " entries from either input are not
    ''' carried over. For a name present in both, AddQuickName drops the primary's entry and appends
    ''' the secondary's spelling at the end, while a repeated number keeps its first position.
    ''' </summary>
    Shared Function Merge(PrimaryValues As LWS_QuickValues, SecondaryValues As LWS_QuickValues) As LWS_QuickValues
        Dim output As New LWS_QuickValues
        For Each item In PrimaryValues.QuickNames
            output.AddQuickName(item)
        Next

        For Each item In PrimaryValues.QuickOffsets
            output.AddQuickOffset(item)
        Next

        For Each item In PrimaryValues.QuickMasses
            output.AddQuickMasses(item)
        Next

        For Each item In PrimaryValues.QuickQty
            output.AddQuickQty(item)
        Next

        For Each item In SecondaryValues.QuickNames
            output.AddQuickName(item)
        Next

        For Each item In SecondaryValues.QuickOffsets
            output.AddQuickOffset(item)
        Next

        For Each item In SecondaryValues.QuickMasses
            output.AddQuickMasses(item)
        Next

        For Each item In SecondaryValues.QuickQty
            output.AddQuickQty(item)
        Next
        Return output
    End Function

    'Region QuickNames
    Dim MasspointQuickNamesItems As New List(Of String)
    ReadOnly Property QuickNames As List(Of String)
        Get
            ' A new filtered list is built on each call, so adding to it does not change the
            ' stored names.
            Dim QuickNameList As New List(Of String)
            For Each item In MasspointQuickNamesItems
                If Not item.StartsWith(NeutralName) Then QuickNameList.Add(item)
            Next
            Return QuickNameList
        End Get
    End Property

    Sub AddQuickName(ByVal Name As String)
        ' Removing any case-insensitive match first keeps names unique and moves a re-added name
        ' to the end with the new spelling.
        RemoveQuickName(Name)
        MasspointQuickNamesItems.Add(Name)
    End Sub

    Sub RemoveQuickName(ByVal Name As String)
        For Each item In MasspointQuickNamesItems
            If item.ToLower = Name.ToLower Then
                ' Returning right after Remove ends the For Each before it advances over the
                ' changed list, which would throw; one removal is enough while names stay unique.
                MasspointQuickNamesItems.Remove(item)
                Return
            End If
        Next
    End Sub

    ReadOnly Property NextDefaultName As String
        Get
            ' Yields one above the highest numbered default name, padded to three digits. With
            ' "Unnamed 003" and "Unnamed 010" stored, the result is "Unnamed 011", and with none
            ' it is "Unnamed 001". Suffixes that do not parse as integers are ignored.
            Dim i As Integer = 1
            For Each item In MasspointQuickNamesItems
                Dim z As Integer
                If item.StartsWith(NeutralName) Then
                    If Integer.TryParse(item.Replace(NeutralName, ""), z) = True Then
                        If z >= i Then
                            i = z + 1
                        End If
                    End If
                End If
            Next
            Return NeutralName & i.ToString("000")
        End Get
    End Property
    'End Region

    'Region Quick Offsets
    Dim MasspointQuickOffsetsItems As New List(Of Double)
    ReadOnly Property QuickOffsets As List(Of Double)
        Get
            ' Returns the stored list itself, so callers who change it change this instance.
            Return MasspointQuickOffsetsItems
        End Get
    End Property

    Sub AddQuickOffset(ByVal Value As Double)
        ' Doubles are compared exactly, so two values that differ only slightly are both kept.
        If MasspointQuickOffsetsItems.Contains(Value) = False Then
            MasspointQuickOffsetsItems.Add(Value)
        End If
    End Sub

    Sub RemoveQuickOffsets(ByVal Value As Double)
        If MasspointQuickOffsetsItems.Contains(Value) = True Then
            MasspointQuickOffsetsItems.Remove(Value)
        End If
    End Sub
    'End Region

    'Region Quick Masses
    Dim MasspointQuickMassesItems As New List(Of Double)
    ReadOnly Property QuickMasses As List(Of Double)
        Get
            Return MasspointQuickMassesItems
        End Get
    End Property

    Sub AddQuickMasses(ByVal Value As Double)
        If MasspointQuickMassesItems.Contains(Value) = False Then
            MasspointQuickMassesItems.Add(Value)
        End If
    End Sub

    Sub RemoveQuickMasses(ByVal Value As Double)
        If MasspointQuickMassesItems.Contains(Value) = True Then
            MasspointQuickMassesItems.Remove(Value)
        End If
    End Sub
    'End Region

    'Region QuickQty
    Dim MasspointQuickQtyItems As New List(Of Integer)
    Public ReadOnly Property QuickQty As List(Of Integer)
        Get
            Return MasspointQuickQtyItems
        End Get
    End Property

    Sub AddQuickQty(ByVal Value As Integer)
        If MasspointQuickQtyItems.Contains(Value) = False Then
            MasspointQuickQtyItems.Add(Value)
        End If
    End Sub

    Sub RemoveQuickQty(ByVal Value As Integer)
        If MasspointQuickQtyItems.Contains(Value) = True Then
            MasspointQuickQtyItems.Remove(Value)
        End If
    End Sub
    'End Region

    Shared Sub WriteMPQuickValues(ByVal MyQuickDefaultValues As LWS_QuickValues, ByVal sender As String)
        Try
            ' File.Create overwrites any existing file, and the whole object is serialized,
            ' including generated default names.
            Using Sream As Stream = File.Create(MassPointQuickNameListFilePath)
                Dim BinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                BinaryFormatter.Serialize(Sream, MyQuickDefaultValues)
                Sream.Close()
            End Using
        Catch ex As Exception
            ' The sender string only identifies the caller in the failure message.
            MsgBox("WriteMPQuickNameList() failed, resquested by " & sender)
        End Try
    End Sub

    Shared Function ReadMPQuickValues(ByVal sender As String) As LWS_QuickValues
        If File.Exists(MassPointQuickNameListFilePath) Then
            Dim Sream As Stream = File.OpenRead(MassPointQuickNameListFilePath)
            Try
                Dim BinaryFormatter As New BinaryFormatter
                ' The binder limits which types deserialization may create. Any other type throws,
                ' and the Catch below handles it.
                BinaryFormatter.Binder = New QuickValuesBinder
                Dim QuickValues As LWS_QuickValues = BinaryFormatter.Deserialize(Sream)
                Sream.Close()
                Return QuickValues
            Catch ex As Exception
                ' A failed read replaces the file with an empty instance, so the previously stored
                ' values are not kept.
                Sream.Close()
                MsgBox("ReadMPQuickDefaultValues() failed, resquested by " & sender)
                Dim MyNew = New LWS_QuickValues
                WriteMPQuickValues(MyNew, "ReadMPQuickDefaultValues() - Reading failure")
                Return MyNew
            End Try
        Else
            ' A missing file is created at once, holding an empty instance.
            Dim MyNew = New LWS_QuickValues
            WriteMPQuickValues(MyNew, "ReadMPQuickDefaultValues() - File missing")
            Return MyNew
        End If
    End Function

    'Only lets the stored quick values and their lists be read back from the file.
    Private NotInheritable Class QuickValuesBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Types are matched on their full name only; the assembly name is not checked.
        ''' </summary>
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            Dim allowed As Type() = {GetType(LWS_QuickValues), GetType(List(Of String)), GetType(List(Of Double)), GetType(List(Of Integer)), GetType(String()), GetType(Double()), GetType(Integer())}
            For Each t In allowed
                If t.FullName = typeName Then Return t
            Next
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type: " & typeName)
        End Function
    End Class
End Class
