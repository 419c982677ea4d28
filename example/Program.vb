Imports System.Windows.Forms
Imports Lordaren.Facturation.Objets.Extractions.GaldeNia
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Facturation.Process.Extractions.GaldeNia

' The host's part: a grid of ControleLaitierGaldeNia rows whose cells the extractor styles.
Module Program

	Sub Main()
		' Only the columns named after a property that the extractor lists are styled here:
		' col_Selected, col_LibelleNombreVPPassage1..3, col_SansPesee, col_TypeConseilFacture and
		' col_LocationPreleveurRobot.
		Dim conseil = CType(1, TypageConseilCL)
		Dim rows = {
			New ControleLaitierGaldeNia With {
				.LibelleNombreVPPassage1 = "38", .IsEmptyPassage2 = True, .IsEmptyPassage3 = True,
				.NombreVachesMoyenne = 40D, .NombreVachesFacturees = 40,
				.TypeConseilFacture = conseil, .TypeConseilCalcule = conseil, .NombreConseilFacture = 1, .NombreConseilCalcule = 1},
			New ControleLaitierGaldeNia With {
				.LibelleNombreVPPassage1 = "0", .LibelleNombreVPPassage2 = "0", .NombreVachesMoyenne = 25.5D,
				.SansPesee = True, .TypeConseilCalcule = conseil, .LocationPreleveurRobotCalcule = True},
			New ControleLaitierGaldeNia With {
				.LockSelect = True, .LibelleNombreVPPassage1 = "52", .IsEmptyPassage2 = True, .IsEmptyPassage3 = True,
				.NombreVachesMoyenne = 52D, .NombreVachesFacturees = 52, .TypeConseilFacture = conseil, .TypeConseilCalcule = conseil}
		}

		Dim grid As New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
		AddHandler grid.ColumnAdded, Sub(sender, e) If e.Column.DataPropertyName <> "" Then e.Column.Name = "col_" & e.Column.DataPropertyName
		grid.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "col_Selected", .HeaderText = "Selected"})
		grid.DataSource = rows

		Dim extractor As IWinformsCommandeExtractor = New ControleLaitierGaldeNiaWinformsExtractor()
		AddHandler grid.CellFormatting,
			Sub(sender, e)
				If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
					extractor.CellFormatting(grid, grid.Columns(e.ColumnIndex).Name, grid.Rows(e.RowIndex).DataBoundItem, e)
					' The enums name only Aucun: other values show as their number.
					If TypeOf e.Value Is [Enum] Then e.Value = e.Value.ToString() : e.FormattingApplied = True
				End If
			End Sub

		Dim form As New Form With {.Text = "Contrôle laitier", .Width = 1200, .Height = 300}
		form.Controls.Add(grid)
		Application.Run(form)
	End Sub

End Module
