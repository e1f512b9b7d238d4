' Stand-in for the Windows WMI service that Visual Basic's GetObject("winmgmts:...") reaches (Win32_Processor only), reading /proc/cpuinfo.
Namespace SelteRen

    ''' <summary>
    ''' Its GetObject binds before Visual Basic's Interaction.GetObject for the code of namespace
    ''' SelteRen, because members of a module in an enclosing namespace come before the imports.
    ''' Monikers other than "winmgmts:" go on to Visual Basic's own GetObject.
    ''' </summary>
    Friend Module WmiStandIn

        Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
            If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return New WmiService()
            Return Interaction.GetObject(PathName, [Class])
        End Function

        Public Class WmiService
            Public Function ExecQuery(Query As String) As Object
                If Not Query.Trim().EndsWith("from Win32_Processor", StringComparison.OrdinalIgnoreCase) Then
                    Throw New NotSupportedException("Only ""Select * from Win32_Processor"" is served: " & Query)
                End If
                ' WMI lists one Win32_Processor per physical package; /proc/cpuinfo lists each logical
                ' processor, with the package in "physical id". A blank line ends each entry.
                Dim processors As New List(Of Win32_Processor)
                Dim packages As New List(Of String)
                Dim fields As New Dictionary(Of String, String)
                If Not IO.File.Exists("/proc/cpuinfo") Then Return processors
                For Each line As String In IO.File.ReadAllLines("/proc/cpuinfo").Concat({""})
                    Dim colon As Integer = line.IndexOf(":"c)
                    If colon > 0 Then
                        fields(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
                    ElseIf fields.Count > 0 Then
                        Dim package As String = Field(fields, "physical id")
                        If Not packages.Contains(package) Then
                            packages.Add(package)
                            processors.Add(New Win32_Processor(fields))
                        End If
                        fields = New Dictionary(Of String, String)
                    End If
                Next
                Return processors
            End Function
        End Class

        Public Class Win32_Processor
            ' Bits 0 to 31 of the EDX features of CPUID leaf 1, by their /proc/cpuinfo flag names.
            Private Shared ReadOnly EdxFlags As String() = {"fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", "", "sep", "mtrr", "pge", "mca", "cmov",
                                                            "pat", "pse36", "pn", "clflush", "", "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss", "ht", "tm", "ia64", "pbe"}

            ''' <summary>
            ''' The EDX features then the EAX signature of CPUID leaf 1, eight hex digits each.
            ''' </summary>
            Public ReadOnly Property ProcessorId As String

            Friend Sub New(fields As Dictionary(Of String, String))
                Dim flags As String() = Field(fields, "flags").Split(" "c)
                Dim edx As UInteger = 0
                For bit As Integer = 0 To 31
                    If EdxFlags(bit) <> "" AndAlso flags.Contains(EdxFlags(bit)) Then edx = edx Or (1UI << bit)
                Next
                Dim family As Integer = CInt(Val(Field(fields, "cpu family")))
                Dim model As Integer = CInt(Val(Field(fields, "model")))
                Dim eax As Integer = CInt(Val(Field(fields, "stepping"))) Or ((model And 15) << 4) Or ((model >> 4) << 16)
                eax = eax Or (Math.Min(family, 15) << 8) Or (Math.Max(family - 15, 0) << 20)
                ProcessorId = edx.ToString("X8") & eax.ToString("X8")
            End Sub
        End Class

        Private Function Field(fields As Dictionary(Of String, String), name As String) As String
            Return If(fields.ContainsKey(name), fields(name), "")
        End Function

    End Module

End Namespace
