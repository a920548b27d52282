''' <summary>
''' Declares a module holding one Friend procedure, SET_Teach_Holiday, which takes no arguments.
''' </summary>
Module SPMethods
	Friend Sub SET_Teach_Holiday()

	End Sub
End Module
