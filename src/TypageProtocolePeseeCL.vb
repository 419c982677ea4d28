Namespace Global.Lordaren.Elevage.Objets.Arsoe

	''' <summary>
	''' Weighing protocol of a milk-recording visit.
	''' </summary>
	Public Enum TypageProtocolePeseeCL
		Aucun
	End Enum

End Namespace
