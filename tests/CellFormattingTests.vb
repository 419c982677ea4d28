Imports System.Windows.Forms
Imports Lordaren.Facturation.Objets.Extractions.GaldeNia
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Facturation.Process.Extractions.GaldeNia
Imports Xunit

''' <summary>
''' Each test takes CleanRow, changes the fields under test, runs the extractor for one column name
''' and checks the style left in the event's CellStyle, so the column name alone picks the rule that
''' is applied.
''' </summary>
Public Class CellFormattingTests

	Private ReadOnly extractor As IWinformsCommandeExtractor = New ControleLaitierGaldeNiaWinformsExtractor()

	' A host grid holding the named column and one row.
	Private Shared Function Grid(columnName As String) As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
		Dim datagrid As New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
		datagrid.Columns.Add(columnName, columnName)
		' The row makes Rows(0).Cells(0) exist, which the extractor switches to read-only in the
		' locked-selection case.
		datagrid.Rows.Add()
		Return datagrid
	End Function

	''' <summary>
	''' Every call gets a fresh style, so a property still at Color.Empty or NotSet means the
	''' extractor left it alone; a grid is built per call unless the caller passes one to inspect
	''' its cells afterwards.
	''' </summary>
	Private Function Format(columnName As String, row As ControleLaitierGaldeNia, Optional datagrid As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView = Nothing) As DataGridViewCellStyle
		Dim e As New DataGridViewCellFormattingEventArgs(0, 0, Nothing, GetType(String), New DataGridViewCellStyle())
		extractor.CellFormatting(If(datagrid, Grid(columnName)), columnName, row, e)
		Return e.CellStyle
	End Function

	' Every value present, and billed as calculated; visits 2 and 3 are empty, with no protocol.
	Private Shared Function CleanRow() As ControleLaitierGaldeNia
		Return New ControleLaitierGaldeNia With {
			.LibelleNombreVPPassage1 = "12", .ProtocolePassage1 = CType(1, TypageProtocolePeseeCL),
			.IsEmptyPassage2 = True, .IsEmptyPassage3 = True,
			.NombreCotisationBase = 1, .NombreCotisationBaseCalcule = 1,
			.NombreVachesMoyenne = 40D, .NombreVachesFacturees = 40,
			.TypeProtocolePeseeFacture = CType(1, TypageProtocolePeseeCL), .TypeProtocolePeseeCalcule = CType(1, TypageProtocolePeseeCL),
			.TypeConseilFacture = CType(1, TypageConseilCL), .TypeConseilCalcule = CType(1, TypageConseilCL),
			.NombreConseilFacture = 2, .NombreConseilCalcule = 2,
			.LocationPreleveurRobot = True, .LocationPreleveurRobotCalcule = True,
			.NombreLocationPreleveurRobot = 1, .NombreLocationPreleveurRobotCalcule = 1}
	End Function

	''' <summary>
	''' Columns that carry a flag in some test; the assertions pair col_ContratPassage1 with
	''' ProtocolePassage1 and col_TypeContratPeseeFacture with TypeProtocolePeseeFacture.
	''' </summary>
	Private Shared ReadOnly FlaggedColumns As String() = {
		"col_Selected", "col_LibelleNombreVPPassage1", "col_ContratPassage1", "col_ContratPassage2",
		"col_LibelleNombreCotisationBase", "col_LibelleNombreVachesFacturees", "col_TypeContratPeseeFacture",
		"col_SansPesee", "col_TypeConseilFacture", "col_LibelleNombreConseilFacture",
		"col_LocationPreleveurRobot", "col_LibelleNombreLocationPreleveurRobot"}

	<Fact>
	Public Sub LockedRowsSelectionIsReadOnlyAndGrayUntilUnlocked()
		Dim datagrid = Grid("col_Selected")
		Dim row = CleanRow()
		row.LockSelect = True
		Dim style = Format("col_Selected", row, datagrid)
		Assert.True(datagrid.Rows(0).Cells(0).ReadOnly)
		Assert.Equal(Color.Gray, style.BackColor)
		Assert.Equal(Color.DarkSlateGray, style.SelectionBackColor)

		' The same grid is used again, so the assertion proves the cell's ReadOnly is reset rather
		' than merely absent on a new grid.
		row.LockSelect = False
		style = Format("col_Selected", row, datagrid)
		Assert.False(datagrid.Rows(0).Cells(0).ReadOnly)
		Assert.Equal(Color.Empty, style.BackColor)
	End Sub

	<Fact>
	Public Sub MissingValuesHaveASalmonBackground()
		Dim row = CleanRow()
		' Missing means "0" for a visit label, Aucun for an enum and zero for a count.
		row.LibelleNombreVPPassage1 = "0"
		row.ProtocolePassage1 = TypageProtocolePeseeCL.Aucun
		row.NombreVachesFacturees = 0
		row.TypeProtocolePeseeFacture = TypageProtocolePeseeCL.Aucun
		row.TypeConseilFacture = TypageConseilCL.Aucun
		row.NombreConseilFacture = 0
		For Each column In {"col_LibelleNombreVPPassage1", "col_ContratPassage1", "col_LibelleNombreVachesFacturees",
				"col_TypeContratPeseeFacture", "col_TypeConseilFacture", "col_LibelleNombreConseilFacture"}
			Assert.Equal(Color.LightSalmon, Format(column, row).BackColor)
		Next
	End Sub

	<Fact>
	Public Sub NoAdviceIsNotMissingWhereTheCalculationExpectsNone()
		Dim row = CleanRow()
		row.NombreConseilFacture = 0
		row.NombreConseilCalcule = 0
		row.AbsenceConseilCalcule = True
		Assert.Equal(Color.Empty, Format("col_LibelleNombreConseilFacture", row).BackColor)
	End Sub

	<Fact>
	Public Sub BilledValuesThatDifferFromTheCalculatedOnesHaveRedText()
		Dim row = CleanRow()
		row.NombreCotisationBase = 2
		' An average of 40.5 against 40 billed counts as a difference, so the billed figure is not
		' matched against the average cut down to a whole number.
		row.NombreVachesMoyenne = 40.5D
		row.TypeProtocolePeseeCalcule = CType(2, TypageProtocolePeseeCL)
		row.TypeConseilCalcule = CType(2, TypageConseilCL)
		row.NombreConseilCalcule = 3
		row.NombreLocationPreleveurRobotCalcule = 2
		For Each column In {"col_LibelleNombreCotisationBase", "col_LibelleNombreVachesFacturees", "col_TypeContratPeseeFacture",
				"col_TypeConseilFacture", "col_LibelleNombreConseilFacture", "col_LibelleNombreLocationPreleveurRobot"}
			Assert.Equal(Color.Red, Format(column, row).ForeColor)
		Next
	End Sub

	<Fact>
	Public Sub StrongestWarningsHaveARedBackground()
		Dim row = CleanRow()
		row.SansPesee = True
		' Calculated False against a billed True is the mismatch that turns the robot rental cell
		' red.
		row.LocationPreleveurRobotCalcule = False
		Assert.Equal(Color.Red, Format("col_SansPesee", row).BackColor)
		Assert.Equal(Color.Red, Format("col_LocationPreleveurRobot", row).BackColor)
	End Sub

	<Fact>
	Public Sub ARowWithEveryValuePresentAndMatchingRaisesNoFlag()
		' CleanRow is rebuilt for each column, so no earlier call can leave state on the row.
		For Each column In FlaggedColumns
			Dim style = Format(column, CleanRow())
			Assert.Equal(Color.Empty, style.BackColor)
			Assert.Equal(Color.Empty, style.ForeColor)
		Next
	End Sub

	<Theory>
	<InlineData("col_LibelleDatePassage2", DataGridViewContentAlignment.MiddleCenter)>
	<InlineData("col_LibelleNombreVachesMoyenne", DataGridViewContentAlignment.MiddleRight)>
	<InlineData("col_Autre", DataGridViewContentAlignment.NotSet)>
	Public Sub ListedColumnsAreAlignedAndOthersKeepTheDefault(columnName As String, alignment As DataGridViewContentAlignment)
		' Alignment depends only on the column name, and an unlisted name stays NotSet.
		Assert.Equal(alignment, Format(columnName, CleanRow()).Alignment)
	End Sub

	<Fact>
	Public Sub NoRowLeavesTheCellUnstyledAndARowNeedsTheGridAndTheEvent()
		' Without a row the call returns before checking its other arguments, so Nothing for the
		' grid and for the event raises no exception.
		extractor.CellFormatting(Nothing, "col_SansPesee", Nothing, Nothing)

		Dim e As New DataGridViewCellFormattingEventArgs(0, 0, Nothing, GetType(String), New DataGridViewCellStyle())
		' With a row, a missing grid or event throws ArgumentNullException naming the parameter;
		' the grid is checked with a valid event, and the event with a valid grid.
		Assert.Equal("datagrid", Assert.Throws(Of ArgumentNullException)(Sub() extractor.CellFormatting(Nothing, "col_SansPesee", CleanRow(), e)).ParamName)
		Assert.Equal("e", Assert.Throws(Of ArgumentNullException)(Sub() extractor.CellFormatting(Grid("col_SansPesee"), "col_SansPesee", CleanRow(), Nothing)).ParamName)
	End Sub

End Class
