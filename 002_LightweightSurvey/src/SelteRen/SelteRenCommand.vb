Imports Rhino
Imports Rhino.Commands

Namespace SelteRen

    ''' <summary>
    ''' Base of the plug-in's commands. Its RunCommand runs the subclass's RunTkCommand.
    ''' </summary>
    Public MustInherit Class SelteRenCommand
        Inherits Command

        Protected MustOverride Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result

        Protected NotOverridable Overrides Function RunCommand(doc As RhinoDoc, mode As RunMode) As Result
            Return Me.RunTkCommand(doc, mode)
        End Function
    End Class

End Namespace
