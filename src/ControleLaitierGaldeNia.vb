Imports Lordaren.Elevage.Objets.Arsoe

Namespace Global.Lordaren.Facturation.Objets.Extractions.GaldeNia

	''' <summary>
	''' One milk-recording billing row: what is billed beside what is calculated.
	''' </summary>
	Public Class ControleLaitierGaldeNia

		''' <summary>
		''' When True, the extractor makes the row's col_Selected cell read-only with a gray
		''' background, and setting it back to False clears both, as the tests check.
		''' </summary>
		Public Property LockSelect As Boolean

		Public Property LibelleNombreVPPassage1 As String
		Public Property LibelleNombreVPPassage2 As String
		Public Property LibelleNombreVPPassage3 As String

		Public Property ProtocolePassage1 As TypageProtocolePeseeCL
		Public Property ProtocolePassage2 As TypageProtocolePeseeCL
		Public Property ProtocolePassage3 As TypageProtocolePeseeCL

		Public Property IsEmptyPassage1 As Boolean
		Public Property IsEmptyPassage2 As Boolean
		Public Property IsEmptyPassage3 As Boolean

		Public Property NombreCotisationBase As Integer
		Public Property NombreCotisationBaseCalcule As Integer

		''' <summary>
		''' Compared with NombreVachesFacturees to decide the red text on the billed count: an
		''' average of 40.5 against 40 billed is flagged, while 40 against 40 is not.
		''' </summary>
		Public Property NombreVachesMoyenne As Decimal
		Public Property NombreVachesFacturees As Integer

		Public Property TypeProtocolePeseeFacture As TypageProtocolePeseeCL
		Public Property TypeProtocolePeseeCalcule As TypageProtocolePeseeCL

		Public Property SansPesee As Boolean

		Public Property TypeConseilFacture As TypageConseilCL
		Public Property TypeConseilCalcule As TypageConseilCL

		Public Property NombreConseilFacture As Integer
		Public Property NombreConseilCalcule As Integer
		''' <summary>
		''' When True, an advice count of zero on both the billed and the calculated side is not
		''' marked missing on col_LibelleNombreConseilFacture.
		''' </summary>
		Public Property AbsenceConseilCalcule As Boolean

		Public Property LocationPreleveurRobot As Boolean
		''' <summary>
		''' False here while LocationPreleveurRobot is True gives col_LocationPreleveurRobot a red
		''' background.
		''' </summary>
		Public Property LocationPreleveurRobotCalcule As Boolean

		Public Property NombreLocationPreleveurRobot As Integer
		Public Property NombreLocationPreleveurRobotCalcule As Integer

	End Class

End Namespace
