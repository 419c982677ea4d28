Namespace Global.Lordaren.Elevage.Objets.Arsoe

	''' <summary>
	''' Type of advice billed with milk recording.
	''' </summary>
	Public Enum TypageConseilCL
		Aucun
	End Enum

End Namespace
