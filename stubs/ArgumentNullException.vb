' Stand-in for ArgumentNullException.ThrowIfNull, a member of .NET 6 that net48 lacks. Friend and
' in the global namespace, so that the project's calls bind to it while other assemblies still
' see System.ArgumentNullException, which it throws.
Namespace Global

	Friend Class ArgumentNullException

		Public Shared Sub ThrowIfNull(argument As Object, paramName As String)
			If argument Is Nothing Then Throw New System.ArgumentNullException(paramName)
		End Sub

	End Class

End Namespace
